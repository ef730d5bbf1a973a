#!/usr/bin/env bash
# Starts Chk_Net: builds the solution, starts the stand-ins it calls (licence service and Guardata,
# on 127.0.0.1, ports from their own settings), then the program under Xvfb. The stand-ins stop
# when the program ends. Extra arguments go to xvfb-run (e.g. -s "-screen 0 1024x768x24").
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build MINETRA.sln -nologo -v q -clp:ErrorsOnly || exit 1
mono stubs/LicenseService/bin/Debug/net48/LicenseService.exe & licencias=$!
mono stubs/Guardata/bin/Debug/net48/Guardata.exe & guardata=$!
trap 'kill $licencias $guardata 2>/dev/null' EXIT
cd LORVAVEX.MINETRA.WinForms.Chk_Net/src/bin/Debug/net48
xvfb-run -a "$@" mono Chk_Net.exe
