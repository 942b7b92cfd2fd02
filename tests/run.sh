#!/usr/bin/env bash
# Builds and runs every test under a virtual X display, with a real SMTP server on localhost:2525
# (aiosmtpd, STARTTLS with a throwaway CA) for the exception report's send test.
set -eu
cd "$(dirname "$0")"
work=$(mktemp -d)
trap 'kill "$server" 2>/dev/null || true; rm -rf "$work"' EXIT

# Mono's SmtpClient speaks only TLS 1.0 in STARTTLS.
printf 'openssl_conf = init\n[init]\nssl_conf = ssl\n[ssl]\nsystem_default = tls\n[tls]\nMinProtocol = TLSv1\nCipherString = DEFAULT:@SECLEVEL=0\n' > "$work/openssl.cnf"
openssl req -x509 -newkey rsa:2048 -nodes -days 1 -subj /CN=TestCA -keyout "$work/ca.key" -out "$work/ca.crt" 2>/dev/null
openssl req -newkey rsa:2048 -nodes -subj /CN=localhost -keyout "$work/server.key" -out "$work/server.csr" 2>/dev/null
printf 'subjectAltName=DNS:localhost\n' > "$work/san"
openssl x509 -req -in "$work/server.csr" -CA "$work/ca.crt" -CAkey "$work/ca.key" -CAcreateserial -days 1 -extfile "$work/san" -out "$work/server.crt" 2>/dev/null

# Mono trusts the CA from the user's store, which lives under this run's own config folder.
export XDG_CONFIG_HOME="$work/config"
cert-sync --quiet --user "$work/ca.crt"

OPENSSL_CONF="$work/openssl.cnf" /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 --tlscert "$work/server.crt" --tlskey "$work/server.key" -c aiosmtpd.handlers.Mailbox "$work/mail" &
server=$!
export SMTP_PID=$server SMTP_MAILDIR="$work/mail"
for _ in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/2525) 2>/dev/null && break; sleep 0.2; done

xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" dotnet test CylaTiaForms.Tests.vbproj "$@"
