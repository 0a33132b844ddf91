#!/usr/bin/env bash
# The root entry of the build.
#   ./build.sh          build every part that is in the build
#   ./build.sh test     build, start the services the tests need, run every test project
#   ./build.sh signer   build and start the signer (005) under Xvfb
#   ./build.sh viewer   build and start the viewer (006) under Xvfb
set -u
cd "$(dirname "$0")"
ROOT=$(pwd)
# The parts in the build, in build order (a part not listed is left out: see README.md).
PARTS="002_CheckBuffers/src/CheckBuffers.csproj 004_EscToLaser/src/EscToLaser.vbproj 001_EMF/src/EMF.vbproj 003_Capture/src/Capture.vbproj 005_XPSSIGNER/src/XPSSIGNER.vbproj 006_XPSVIEWER/src/XPSVIEWER.vbproj"
TESTS="tests/EscToLaser.Tests/EscToLaser.Tests.vbproj tests/EMF.Tests/EMF.Tests.vbproj tests/Capture.Tests/Capture.Tests.vbproj tests/XPSVIEWER.Tests/XPSVIEWER.Tests.vbproj tests/XPSSIGNER.Tests/XPSSIGNER.Tests.vbproj"
export MONO_IOMAP=all LANG=el_GR.UTF-8 LC_ALL=el_GR.UTF-8
export PDF_QUEUE=${PDF_QUEUE:-PDF} PDF_OUT=${PDF_OUT:-/var/spool/cups-pdf/out}
export CONNECTOR_OUTBOX=${CONNECTOR_OUTBOX:-/tmp/connector-outbox}
export DISPLAY=${DISPLAY:-:99}

build() {
  for n in stubs/native/*.c; do
    [ -e "$n" ] && gcc -shared -fPIC -O2 -o "stubs/native/lib$(basename "$n" .c).so" "$n"
  done
  for p in $PARTS $TESTS; do
    dotnet build "$p" -nologo -v q -clp:ErrorsOnly || return 1
  done
}

services() {
  # Xvfb for the windows, cupsd with one PDF queue whose printouts land in $PDF_OUT.
  if ! xdpyinfo -display "$DISPLAY" >/dev/null 2>&1; then
    Xvfb "$DISPLAY" -screen 0 1280x1024x24 >/dev/null 2>&1 &
    sleep 2
  fi
  mkdir -p "$PDF_OUT"; chmod 777 "$PDF_OUT"
  sed -i -e "s|^#\?Out .*|Out $PDF_OUT|" -e "s|^#\?AnonDirName .*|AnonDirName $PDF_OUT|" /etc/cups/cups-pdf.conf
  grep -q "^AnonDirName" /etc/cups/cups-pdf.conf || echo "AnonDirName $PDF_OUT" >> /etc/cups/cups-pdf.conf
  pgrep -x cupsd >/dev/null || { cupsd; sleep 2; }
  lpstat -p "$PDF_QUEUE" >/dev/null 2>&1 || lpadmin -p "$PDF_QUEUE" -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
  lpadmin -d "$PDF_QUEUE"
  # Postfix (SMTP on 127.0.0.1:25; mail to any local address lands in ~xpsmail/Maildir), vsftpd
  # (FTP on 127.0.0.1:21, user xpsftp) and the tunnel service stand-in (stubs/Tunnel) for 005.
  id xpsmail >/dev/null 2>&1 || useradd -m xpsmail
  id xpsftp >/dev/null 2>&1 || { useradd -m xpsftp; echo xpsftp:xpsftp | chpasswd; }
  postconf -e inet_interfaces=loopback-only inet_protocols=ipv4 home_mailbox=Maildir/ luser_relay=xpsmail local_recipient_maps=
  postfix status >/dev/null 2>&1 || postfix start >/dev/null 2>&1
  mkdir -p /var/run/vsftpd/empty
  pgrep -x vsftpd >/dev/null || vsftpd -olisten=YES -olisten_ipv6=NO -olisten_address=127.0.0.1 -owrite_enable=YES -obackground=YES
  (exec 3<>/dev/tcp/127.0.0.1/49754) 2>/dev/null || { python3 stubs/Tunnel/tunnel.py >/dev/null 2>&1 & }
}

runtests() {
  # Each test class runs in a runner of its own: Mono's Windows Forms keeps state between windows.
  local pass=0 fail=0 x c
  for t in $TESTS; do
    local dll="$(dirname "$t")/bin/Debug/$(basename "$t" .vbproj).dll"
    for c in $(grep -l "<Fact" "$(dirname "$t")"/*.vb | xargs grep -ho "^Public Class [A-Za-z0-9_]*" | cut -d' ' -f3); do
      rm -f /tmp/xunit-result.xml
      rm -rf ~/.local/share/"Mono development team"/*.Tests_*   # and with the settings' defaults
      timeout 900 mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe "$dll" -noshadow -class "Tests.$c" -class "$c" -xml /tmp/xunit-result.xml
      x=$(grep -o 'passed="[0-9]*"' /tmp/xunit-result.xml 2>/dev/null | head -1 | tr -dc 0-9); pass=$((pass + ${x:-0}))
      x=$(grep -o 'failed="[0-9]*"' /tmp/xunit-result.xml 2>/dev/null | head -1 | tr -dc 0-9); fail=$((fail + ${x:-0}))
      [ -z "$x" ] && fail=$((fail + 1))
    done
  done
  echo "$pass passed, $fail failed"
  [ "$fail" = 0 ]
}

case "${1:-build}" in
  build) build ;;
  test) build || { echo "0 passed, 1 failed"; exit 1; }; services; runtests ;;
  signer) build && services && mkdir -p /var/lib/xpssigner/{capture,signed,esd,esd-backup} && cd 005_XPSSIGNER/src/bin/Debug && exec mono XPSSIGNER.exe ;;
  viewer) build && services && cd 006_XPSVIEWER/src/bin/Debug && exec mono XPSVIEWER.exe ;;
esac
