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
