#!/bin/sh
# Printer stand-in: Mono's printing asks CUPS for its printers, and Print Preview shows
# "No printers are installed." where there are none. This starts Debian's cupsd when it is not
# running and adds a default queue, Preview, that prints to /dev/null.
pgrep -x cupsd >/dev/null || cupsd
# cupsd answers a moment after it starts, so the queue is tried for up to ten seconds.
for try in 1 2 3 4 5 6 7 8 9 10; do
    { lpstat -p Preview || lpadmin -p Preview -E -v file:///dev/null -m drv:///sample.drv/generic.ppd; } >/dev/null 2>&1 &&
        lpadmin -d Preview && exit
    sleep 1
done
exit 1
