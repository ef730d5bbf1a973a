#!/usr/bin/env bash
# Restores and builds the solution, starts the SQL Server stand-in (stubs/SqlServer) and the SMTP
# stand-in (aiosmtpd on 127.0.0.1:2525, each message a file in /tmp/minetra-smtp/new), then runs every
# test assembly under tests/ with the xunit console runner under Mono (inside Xvfb, for the forms),
# and stops the stand-ins. The last line is "xunit: N passed, N failed";
# the exit code is not zero after a build error or a failed test.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
# One run at a time on this machine: the stand-ins listen on fixed ports (they don't inherit the lock).
exec 9>/tmp/minetra-test.lock; flock 9
if ! dotnet build MINETRA.sln -nologo -v q -clp:ErrorsOnly; then
  echo "xunit: 0 passed, 0 failed (build failed)"; exit 1
fi
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
mkdir -p TestResults
rm -rf /tmp/minetra-smtp
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox /tmp/minetra-smtp 9>&- & smtp=$!
trap 'bash stubs/SqlServer/stop.sh; kill $smtp' EXIT
if ! bash stubs/SqlServer/start.sh 9>&-; then
  echo "xunit: 0 passed, 0 failed (SQL Server stand-in did not start)"; exit 1
fi
passed=0; failed=0; rc=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  xml="TestResults/$(basename "$dll" .dll).xml"
  rm -f "$xml"
  xvfb-run -a mono "$runner" "$dll" -noappdomain -xml "$xml" || rc=1
  if [ -f "$xml" ]; then
    line=$(grep -o '<assembly [^>]*>' "$xml" | head -n 1)
    p=$(printf '%s' "$line" | sed -n 's/.* passed="\([0-9]*\)".*/\1/p')
    f=$(printf '%s' "$line" | sed -n 's/.* failed="\([0-9]*\)".*/\1/p')
    passed=$((passed + ${p:-0})); failed=$((failed + ${f:-0}))
  else
    rc=1
  fi
done
echo "xunit: $passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$rc" -eq 0 ]
