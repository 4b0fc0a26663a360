#!/bin/sh
# Starts the program here with the stand-ins of stubs/ (see README): builds it, lays out the
# stand-in game client in .run/client, records that folder in Mono's registry (kept in
# .run/registry) as the client's install folder, and runs the program under Xvfb (with openbox)
# when there is no display.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$root/src/QQ.vbproj" -nologo -v q
mkdir -p "$root/.run/client" "$root/.run/registry"
cp -n "$root"/stubs/client/* "$root/.run/client/"
export MONO_REGISTRY_PATH="$root/.run/registry" MONO_IOMAP=all
csharp -e "Microsoft.Win32.Registry.SetValue(@\"HKEY_LOCAL_MACHINE\\SOFTWARE\\Tencent\\QQSpeed\", \"InstallPath\", \"$root/.run/client\");"
cd "$root/src/bin/Debug/net48"
if [ -n "$DISPLAY" ]; then exec mono QQ.exe; else exec xvfb-run -a sh -c 'openbox & sleep 1; mono QQ.exe'; fi
