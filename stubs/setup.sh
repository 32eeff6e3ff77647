#!/usr/bin/env bash
# Machine setup for the program and its stand-ins (run as root): Debian packages, the Crystal runtime entry,
# and the servers' names, certificate and mail store (see servers.sh).
set -eu
cd "$(dirname "$0")"
need=""
for p in mono-complete xvfb exim4-daemon-light xdg-utils python3 openssl sox lame ffmpeg; do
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
# The hosts the code names are this machine.
grep -q "smtp.gmail.com updates.example" /etc/hosts || echo "127.0.0.1 smtp.gmail.com updates.example" >> /etc/hosts
# The mail server's certificate, trusted by the system and by Mono (update-ca-certificates runs cert-sync).
mkdir -p /etc/quatabex /var/mail/quatabex
if [ ! -f /etc/quatabex/smtp.crt ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=smtp.gmail.com" -addext "subjectAltName=DNS:smtp.gmail.com" \
        -keyout /etc/quatabex/smtp.key -out /etc/quatabex/smtp.crt 2>/dev/null
    cp /etc/quatabex/smtp.crt /usr/local/share/ca-certificates/quatabex-smtp.crt
    update-ca-certificates >/dev/null
fi
chown root:Debian-exim /etc/quatabex/smtp.key && chmod 640 /etc/quatabex/smtp.key
install -m 644 exim.conf /etc/quatabex/exim.conf
chown Debian-exim /var/mail/quatabex
