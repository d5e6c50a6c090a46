#!/usr/bin/env bash
# Builds everything, starts the servers that the tests need (sshd, an FTP server) and runs every
# test under Mono and Xvfb. Run as root: it adds the local user "veltarix" that receives uploads over sshd.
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

# The Restore tests' FTP server (tests/App.config points them at localhost:2121): Debian's pyftpdlib,
# user alice, in a fresh root that the tests lay out and check through these variables.
export VELTARIX_FTP_ROOT=$(mktemp -d) VELTARIX_FTP_PASSWORD=pw$RANDOM$RANDOM
/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 2121 -u alice -P "$VELTARIX_FTP_PASSWORD" -d "$VELTARIX_FTP_ROOT" -w \
  >/dev/null 2>&1 &
ftp_pid=$!
trap 'kill $ftp_pid || true; rm -rf "$VELTARIX_FTP_ROOT"' EXIT
for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/2121) 2>/dev/null && break; sleep 0.2; done

export MONO_IOMAP=all MONO_REGISTRY_PATH=$(mktemp -d)
cd out
# One Mono process a test assembly: Mono 6.8 crashes when one runner loads both.
for tests in VeltaRixLauncher.Tests.dll telvalinveltarix.Tests.dll; do
  timeout 1200 xvfb-run -a mono xunit.console.exe "$tests" -noshadow
done
