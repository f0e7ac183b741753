#!/bin/sh
# Printer stand-in: Mono's printing asks CUPS for its printers, and Print Preview shows
# "No printers are installed." where there are none. This starts Debian's cupsd when it is not
# running and adds a default queue, Preview, that prints to /dev/null.
pgrep -x cupsd >/dev/null || cupsd
lpstat -p Preview >/dev/null 2>&1 || {
    lpadmin -p Preview -E -v file:///dev/null -m drv:///sample.drv/generic.ppd && lpadmin -d Preview
}
