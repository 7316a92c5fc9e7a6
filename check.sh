#!/usr/bin/env bash
# Builds every project, starts the SQL Server stand-in on a loopback port with a fresh
# database, runs all tests under Mono and stops the stand-in. Exits non-zero when a test fails.
set -u
cd "$(dirname "$0")"
export SQLSERVER_STUB_PORT=${SQLSERVER_STUB_PORT:-14333}
export MONO_IOMAP=all

for p in stubs/SqlServer/SqlServer.csproj \
         002_SystemLCon/tests/SystemLCon.Tests.vbproj 002_SystemLCon/example/SystemLCon.Example.vbproj \
         001_UnityObjects/tests/UnityObjects.Tests.csproj 001_UnityObjects/example/UnityObjects.Example.csproj; do
  dotnet build "$p" -nologo -v q || exit 1
done

dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll "$SQLSERVER_STUB_PORT" COMPANYDB sa stand-in &
stub=$!
trap 'kill $stub 2>/dev/null' EXIT
for _ in $(seq 100); do
  (exec 3<>"/dev/tcp/127.0.0.1/$SQLSERVER_STUB_PORT") 2>/dev/null && break
  sleep 0.2
done

runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
status=0
for t in 002_SystemLCon/tests/bin/Debug/net48/SystemLCon.Tests.dll \
         001_UnityObjects/tests/bin/Debug/net48/UnityObjects.Tests.dll; do
  mono "$runner" "$t" -noshadow -parallel none || status=1
done
exit $status
