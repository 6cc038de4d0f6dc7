#!/usr/bin/env bash
# Builds Protect, the example and the tests, starts Xvfb and an SMTP server on 127.0.0.1:2525,
# runs the tests under Mono, then stops what it started.
set -eu
cd "$(dirname "$0")"
dotnet build example/Example.vbproj
dotnet build tests/Tests.vbproj

work=$(mktemp -d)
Xvfb :99 -screen 0 1024x768x24 >/dev/null 2>&1 &
xvfb=$!
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox "$work/mailbox" &
smtp=$!
trap 'kill $xvfb $smtp; rm -rf "$work"' EXIT
for i in $(seq 50); do
    [ -S /tmp/.X11-unix/X99 ] && (exec 3<>/dev/tcp/127.0.0.1/2525) 2>/dev/null && break
    sleep 0.2
done

cd tests/bin/Debug/net48
DISPLAY=:99 MONO_IOMAP=all SMTP_MAILBOX="$work/mailbox" mono xunit.console.exe Tests.dll -parallel none
