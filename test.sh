#!/usr/bin/env bash
# Builds everything and runs all tests: the program is started in-process by the xunit console
# runner, copied beside it as xunitvb.exe (see tests/Daldavo.Tests/Daldavo.Tests.vbproj), under
# Mono with MONO_IOMAP=all, inside a virtual X display.
set -e
cd "$(dirname "$0")"
dotnet build Daldavo.slnx -nologo -v q -clp:ErrorsOnly
out=tests/Daldavo.Tests/bin/Debug/net48
# The stand-in browser (stubs/iexplore.exe) is found on PATH; the run gets a home of its own for
# Mono's registry (proxy settings), the desktop trash and the browser's log.
export PATH="$PWD/stubs:$PATH"
export HOME="$(mktemp -d)"
cd "$out"
export MONO_IOMAP=all
exec xvfb-run -a -s "-screen 0 1280x1024x24" mono xunitvb.exe Daldavo.Tests.dll -noshadow "$@"
