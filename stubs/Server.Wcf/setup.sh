#!/bin/sh
# Start script of the WCF stand-in (stubs/Server.Wcf), run as root before the server; safe to run again.
# The add-in's addresses: TemplateDesignerData.setUrl gives https://secure.host.example/WebServices for the
# default WSType "L" (007 ApplicationSettings), and IsValidUrl fetches https://updates.example/... .
# Maps both names to this machine, makes one self-signed certificate for them, trusts it for Mono
# (cert-sync --user) and hands it to Mono's HttpListener for port 443.
set -e
HOSTS="secure.host.example updates.example"
DIR=$(cd "$(dirname "$0")" && pwd)/cert
LISTENER="${XDG_CONFIG_HOME:-$HOME/.config}/.mono/httplistener"
for h in $HOSTS; do
  awk -v h="$h" '$1 == "127.0.0.1" { for (i = 2; i <= NF; i++) if ($i == h) f = 1 } END { exit !f }' /etc/hosts \
    || echo "127.0.0.1 $h" >> /etc/hosts
done
# Mono's TLS refuses a key (HttpListener.Start logs "Assigning private key failed" and every handshake is reset) when
# its private exponent, or a prime's exponent or the coefficient, is short enough that the fixed-size value Mono reads
# from the .pvk begins with a zero byte that DER does not allow; such a key, made here or kept from before, is made
# anew. Counted as openssl prints them (00 before a set top bit), a taken value has at least its fixed size: the
# modulus's bytes for the private exponent, half of them for the others.
refused() {
  openssl rsa -in "$DIR/server.key" -noout -text 2>/dev/null | awk '
    /^[a-zA-Z]/ { f = $1 } /^ / { n[f] += gsub(/[0-9a-f][0-9a-f]/, "") }
    END { m = n["modulus:"] - 1; r = n["privateExponent:"] < m
          split("prime1: prime2: exponent1: exponent2: coefficient:", h, " "); for (i in h) r = r || n[h[i]] < m / 2
          exit !r }'
}
mkdir -p "$DIR" "$LISTENER"
while [ ! -f "$DIR/server.pem" ] || refused; do
  SAN=$(for h in $HOSTS; do printf 'DNS:%s,' "$h"; done)
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=secure.host.example" \
    -addext "subjectAltName=${SAN%,}" -keyout "$DIR/server.key" -out "$DIR/server.pem" 2>/dev/null
done
openssl x509 -in "$DIR/server.pem" -outform DER -out "$LISTENER/443.cer"
openssl rsa -in "$DIR/server.key" -outform PVK -pvk-none -out "$LISTENER/443.pvk" 2>/dev/null
# Twice: a new certificate has the old one's subject, so the first run writes it under the same file name in Mono's
# BTLS store and then removes that file as the old certificate's; the second run adds it back.
cert-sync --user --quiet "$DIR/server.pem"
cert-sync --user --quiet "$DIR/server.pem"
