#!/usr/bin/env bash
# Builds everything, starts the servers that the tests need and runs every test under Mono
# and Xvfb. Run as root: it adds the local user "veltarix" that receives uploads over sshd.
set -euo pipefail
cd "$(dirname "$0")"
bash build.sh
cp "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net472/* out/

id veltarix >/dev/null 2>&1 || useradd -m veltarix
mkdir -p /run/sshd ~/.ssh
ssh-keygen -A >/dev/null
pgrep -x sshd >/dev/null || /usr/sbin/sshd
for i in $(seq 50); do ssh-keyscan localhost >/dev/null 2>&1 && break; sleep 0.2; done
ssh-keygen -F localhost >/dev/null || ssh-keyscan -H localhost >> ~/.ssh/known_hosts 2>/dev/null

export MONO_IOMAP=all MONO_REGISTRY_PATH=$(mktemp -d)
cd out
# One Mono process a test assembly: Mono 6.8 crashes when one runner loads both.
for tests in VeltaRixLauncher.Tests.dll telvalinveltarix.Tests.dll; do
  timeout 1200 xvfb-run -a mono xunit.console.exe "$tests" -noshadow
done
