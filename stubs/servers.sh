#!/usr/bin/env bash
# Starts (or with "stop", stops) the servers that stand in for the hosts the code names (run as root after setup.sh):
# the mail server (Exim, exim.conf) on 127.0.0.1:587 and a web server for the updates (www/) on 127.0.0.1:80.
set -eu
cd "$(dirname "$0")"
for pid in /run/quatabex-exim.pid /run/quatabex-www.pid; do
    if [ -f $pid ] && kill -0 "$(cat $pid)" 2>/dev/null; then
        [ "${1:-start}" = stop ] && kill "$(cat $pid)" && rm -f $pid
    elif [ "${1:-start}" = start ]; then
        if [ $pid = /run/quatabex-exim.pid ]; then
            exim4 -C /etc/quatabex/exim.conf -bd -oP $pid
        else
            setsid /usr/bin/python3 -m http.server 80 --bind 127.0.0.1 --directory www >/dev/null 2>&1 &
            echo $! > $pid
        fi
    fi
done
sleep 1
