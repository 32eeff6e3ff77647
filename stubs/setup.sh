#!/usr/bin/env bash
# Machine setup for the program and its stand-ins (run as root): Debian packages, the Crystal runtime entry.
set -eu
need=""
for p in mono-complete xvfb; do
    dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y $need
fi
# The Crystal Reports runtime stand-in (stubs/CrystalDecisions.vb): its version in Mono's registry, as the runtime's install writes it.
d="/etc/mono/registry/LocalMachine/software/sap businessobjects/crystal reports for .net framework 4.0/crystal reports"
mkdir -p "$d"
printf '<values>\n<value name="CRRuntime32Version" type="string">13.0.4</value>\n</values>\n' > "$d/values.xml"
