#!/usr/bin/env bash
# Starts BackPro as its user does: built, with AUpdater beside it and pointed at the update server
# stand-in on 127.0.0.1, the shutdown stand-in first on PATH, and the Run key that Windows has.
set -e
cd "$(dirname "$0")"
out=BackPro/src/bin/Debug/net48
port=${UPDATE_PORT:-8765}
dotnet build BackPro/src/BackPro.vbproj -nologo -v q
sed -i "s#<value>http://.*/</value>#<value>http://127.0.0.1:$port/</value>#" $out/AUpdater.exe.config
mkdir -p stubs/update-server/BackPro
[ -f stubs/update-server/BackPro/BackPro.exe ] || cp $out/BackPro.exe stubs/update-server/BackPro/
mkdir -p /etc/mono/registry/LocalMachine/software/microsoft/windows/currentversion/run
curl -s -o /dev/null http://127.0.0.1:$port/ ||
  (setsid python3 -m http.server $port --bind 127.0.0.1 --directory stubs/update-server >/dev/null 2>&1 &)
PATH="$PWD/stubs:$PATH" MONO_IOMAP=all exec mono $out/BackPro.exe
