#!/bin/sh
# Makes (once) a self-signed certificate for the two mail server names that the program sends to,
# smtpout.secureserver.net and smtp.gmail.com, for the stand-in mail server stubs/SmtpServer, and makes
# Mono trust it (system CA store, then cert-sync into Mono's store). Idempotent; run as root.
# Writes stubs/SmtpServer/cert/smtp-stub.{key,crt,pfx} (the .pfx has no password).
set -eu
dir="$(cd "$(dirname "$0")" && pwd)/SmtpServer/cert"
mkdir -p "$dir"
if [ ! -s "$dir/smtp-stub.pfx" ] || [ ! -s "$dir/smtp-stub.crt" ]; then
    openssl req -x509 -newkey rsa:2048 -sha256 -nodes -days 3650 \
        -keyout "$dir/smtp-stub.key" -out "$dir/smtp-stub.crt" \
        -subj "/CN=smtpout.secureserver.net/O=SMTP stand-in" \
        -addext "subjectAltName=DNS:smtpout.secureserver.net,DNS:smtp.gmail.com,DNS:localhost,IP:127.0.0.1" \
        -addext "keyUsage=critical,digitalSignature,keyEncipherment,keyCertSign" \
        -addext "extendedKeyUsage=serverAuth" 2>/dev/null
    # Mono 6.8 reads only the older PKCS#12 ciphers, not OpenSSL 3's default AES/PBKDF2.
    openssl pkcs12 -export -passout pass: -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 \
        -inkey "$dir/smtp-stub.key" -in "$dir/smtp-stub.crt" -out "$dir/smtp-stub.pfx"
    echo "made $dir/smtp-stub.pfx"
fi
if [ "$(id -u)" != 0 ]; then
    echo "make-cert.sh: not root, so the certificate is not added to the trusted stores" >&2
    exit 1
fi
trusted=/usr/local/share/ca-certificates/smtp-stub.crt
if ! cmp -s "$dir/smtp-stub.crt" "$trusted"; then
    mkdir -p /usr/local/share/ca-certificates
    cp "$dir/smtp-stub.crt" "$trusted"
    update-ca-certificates >/dev/null 2>&1
fi
cert-sync --quiet /etc/ssl/certs/ca-certificates.crt
