#!/usr/bin/env bash
# Builds both programs, the stand-ins in stubs/ and the tests into out/, the one program folder.
set -euo pipefail
cd "$(dirname "$0")"
mkdir -p out/Backups
gcc -shared -fPIC -o out/libkernel32.so stubs/kernel32/kernel32.c
cp stubs/rsync/rsync.exe out/rsync.exe
for project in 002_VeltaRixLauncher/tests/VeltaRixLauncher.Tests.csproj 001_telvalinveltarix/tests/telvalinveltarix.Tests.vbproj; do
  dotnet build -nologo -v q "$project"
done
