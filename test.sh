#!/bin/sh
# Installs what is missing, builds both programs and runs their tests on a display of their own.
set -e
cd "$(dirname "$0")"
command -v mono >/dev/null && command -v xvfb-run >/dev/null && command -v xauth >/dev/null && command -v cupsd >/dev/null || {
    apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q mono-complete xvfb xauth cups
}
sh stubs/printer.sh
xvfb-run -a -s "-screen 0 1024x768x24" sh -c "dotnet test 001_CSharp2008/tests && dotnet test 002_VBNET2008/tests"
