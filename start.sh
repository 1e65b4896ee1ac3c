#!/usr/bin/env bash
# Builds Thuiswerken and the stand-ins of stubs/, and starts the program under Mono with them (see README.md).
set -e
cd "$(dirname "$0")"
dotnet build src -nologo -v q
dotnet build stubs/WScriptShell -nologo -v q
dotnet build stubs/AutoUpdater -nologo -v q
cp stubs/WScriptShell/bin/Debug/net48/WScriptShell.dll src/bin/Debug/net48/
mkdir -p stubs/www/thuiswerken.school.example
cp stubs/AutoUpdater/bin/Debug/net48/AutoUpdater.exe stubs/www/thuiswerken.school.example/
port=${THUISWERKEN_PORT:-8765}
python3 stubs/server.py "$port" &
trap "kill $!" EXIT
until (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; do sleep 0.1; done
export http_proxy=http://127.0.0.1:$port appdata=${appdata:-$HOME/.config} PATH=$PWD/stubs:$PATH MONO_IOMAP=all
mono src/bin/Debug/net48/Thuiswerken.exe
