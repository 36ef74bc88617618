#!/usr/bin/env bash
# The project's test command: builds the program and its tests, brings up the stand-ins (stubs/env.sh), then runs
# the tests under Mono one at a time. The xunit console runs from the tests' own folder (the build copies it there),
# so that Application.StartupPath, where dat.xdat and key.txt are looked for, is that folder.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/welriza.Tests.vbproj -nologo -v q
source stubs/env.sh
cd tests/bin/Debug/net48
# Mono's file dialog keeps the last folder saved to under ~/.mono: the tests start with none, so that the export's
# save dialog opens on their own folder.
export HOME="$(mktemp -d)"
mono xunit.console.exe welriza.Tests.dll -parallel none "$@"
