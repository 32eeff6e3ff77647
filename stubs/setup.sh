#!/usr/bin/env bash
# Machine setup for the program and its stand-ins (run as root): Debian packages.
set -eu
need=""
for p in mono-complete xvfb; do
    dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y $need
fi
