#!/usr/bin/env bash
# Builds the catalogue and starts it under Mono, with the stand-ins of stubs/ around it (stubs/env.sh).
set -e
cd "$(dirname "$0")"
dotnet build src/welriza.vbproj -nologo -v q
source stubs/env.sh
exec mono src/bin/Debug/net48/welriza.exe
