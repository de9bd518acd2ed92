#!/usr/bin/env bash
# Prepares this machine (as root) for building and running the program with its stand-ins.
# Safe to run again.
set -euo pipefail
stubs=$(cd "$(dirname "$0")" && pwd)

need=""
for p in mono-complete xvfb xdotool openssl gcc; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y $need
fi

# Windows' INI calls: a native library, mapped in place of kernel32.dll
gcc -shared -fPIC -O2 -o "$stubs/kernel32/libkernel32.so" "$stubs/kernel32/kernel32.c"
mkdir -p ~/.mono
cat > ~/.mono/config <<CONF
<configuration>
  <dllmap dll="kernel32.dll" target="$stubs/kernel32/libkernel32.so" os="!windows"/>
</configuration>
CONF

# the GARVETRA-LIVE service, the update host and the connection test: this machine
hosts="www.garvetra-live.example tools.garvetra-live.example www.connection-test.example"
grep -q "www.garvetra-live.example" /etc/hosts || echo "127.0.0.1 $hosts" >> /etc/hosts

# a CA and a certificate for the three names, the CA trusted by Mono, the certificate
# placed for Mono's HttpListener on port 443
certs=~/.config/.mono/httplistener
if [ ! -f "$certs/443.pvk" ]; then
  mkdir -p "$certs"
  tmp=$(mktemp -d)
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=GARVETRA stand-in CA" \
    -keyout "$tmp/ca.key" -out "$tmp/ca.crt"
  openssl req -newkey rsa:2048 -nodes -subj "/CN=www.garvetra-live.example" \
    -keyout "$tmp/server.key" -out "$tmp/server.csr"
  printf 'subjectAltName=DNS:www.garvetra-live.example,DNS:tools.garvetra-live.example,DNS:www.connection-test.example\n' > "$tmp/san.ext"
  openssl x509 -req -in "$tmp/server.csr" -CA "$tmp/ca.crt" -CAkey "$tmp/ca.key" -CAcreateserial \
    -days 3650 -extfile "$tmp/san.ext" -out "$tmp/server.crt"
  openssl x509 -in "$tmp/server.crt" -outform DER -out "$certs/443.cer"
  openssl rsa -in "$tmp/server.key" -outform PVK -pvk-none -out "$certs/443.pvk"
  cert-sync --user "$tmp/ca.crt"
  rm -rf "$tmp"
fi

# the server and Banking ZV's command line, built into bin/out of their folders
dotnet build "$stubs/server/server.vbproj" -o "$stubs/server/bin/out" -nologo -v q
dotnet build "$stubs/TopBanking/TopBanking.vbproj" -o "$stubs/TopBanking/bin/out" -nologo -v q
# Banking ZV's uninstall entry in Mono's registry, where FindBankingExePath looks for it
uninstall=/etc/mono/registry/LocalMachine/software/microsoft/windows/currentversion/uninstall/bankingzv
mkdir -p "$uninstall"
cat > "$uninstall/values.xml" <<XML
<values>
<value name="DisplayName" type="string">BankingZV</value>
<value name="InstallLocation" type="string">$stubs/TopBanking/bin/out</value>
</values>
XML
