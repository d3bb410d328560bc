#!/usr/bin/env bash
# NorvaNex build, test and start commands (see README.md).
#   ./build.sh test             install what is missing, build everything, run all tests
#   ./build.sh start [args...]  build and start NorvaNex under Mono with the CAD stand-in
set -eo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
RUNNER=$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
APP=NorvaNex/src/bin/Debug/net48

install_missing() {
  local pkgs="mono-complete xvfb xauth x11-utils cups printer-driver-cups-pdf fonts-ipafont poppler-utils"
  local missing=""
  for p in $pkgs; do dpkg -s "$p" >/dev/null 2>&1 || missing="$missing $p"; done
  if [ -n "$missing" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y $missing
  fi
}

start_printing() {
  # A cups-pdf printer as the default: printed pages land as PDF files in ~/PDF. The GSCall line
  # gives each font subset a name of its own, so the Japanese text of the PDF stays extractable.
  grep -q '^GSCall ' /etc/cups/cups-pdf.conf || cat >> /etc/cups/cups-pdf.conf <<'EOF2'
GSCall %s -q -dCompatibilityLevel=%s -dNOPAUSE -dBATCH -dSAFER -sDEVICE=pdfwrite -sOutputFile="%s" -dAutoRotatePages=/PageByPage -dAutoFilterColorImages=false -dColorImageFilter=/FlateEncode -dPDFSETTINGS=/prepress -c '/cupsfixdict 8 dict def /definefont { cupsfixdict begin /cfF exch def /cfK exch def cfF /FontType known { cfF /FontType get 42 eq { cfF /FontName known { /cfA cfF /FontName get 64 string cvs def /cfB cfK 64 string cvs def /cfS cfA length cfB length add 1 add string def cfS 0 cfA putinterval cfS cfA length (-) putinterval cfS cfA length 1 add cfB putinterval cfF /FontName cfS cvn put } if } if } if cfK cfF end //definefont exec } bind def' -f %s
EOF2
  pgrep -x cupsd >/dev/null || cupsd
  for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q 'is running' && break; sleep 0.2; done
  if ! lpstat -d 2>/dev/null | grep -q ': PDF$'; then
    lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
    lpadmin -d PDF
  fi
}

start_display() {
  # Windows Forms need an X display: use $DISPLAY, or start an Xvfb of our own.
  if [ -z "$DISPLAY" ] || ! xdpyinfo >/dev/null 2>&1; then
    export DISPLAY=:97
    if ! xdpyinfo >/dev/null 2>&1; then
      Xvfb $DISPLAY -screen 0 1280x1024x24 >/dev/null 2>&1 &
      for i in $(seq 1 20); do xdpyinfo >/dev/null 2>&1 && break; sleep 0.5; done
    fi
  fi
}

build() {
  make -C stubs/cad
  dotnet build NorvaNex/src -nologo -v q
  cp stubs/cad/libmgdslink14.so "$APP/"
}

build_tests() {
  build
  dotnet build Dravarel.MGDS/tests -nologo -v q
  dotnet build NorvaNex/tests -nologo -v q
}

run_tests() {
  export MONO_IOMAP=all
  local out=/tmp/norvanex-test.log
  local status=0
  # The program keeps its init file and steel catalogue in the home folder: tests get their own.
  local home
  home=$(mktemp -d /tmp/norvanex-test-home.XXXXXX)
  for t in Dravarel.MGDS/tests/bin/Debug/net48/Dravarel.MGDS.Tests.dll \
           NorvaNex/tests/bin/Debug/net48/NorvaNex.Tests.dll; do
    HOME="$home" mono "$RUNNER" "$t" -noshadow -parallel none 2>&1 | tee -a "$out" || status=1
  done
  return $status
}

case "$1" in
  test)
    install_missing
    start_printing
    start_display
    build_tests
    rm -f /tmp/norvanex-test.log
    run_tests
    ;;
  start)
    shift
    install_missing
    start_printing
    start_display
    build
    cd "$APP"
    MONO_IOMAP=all exec mono NorvaNex.exe "$@"
    ;;
  *)
    echo "usage: $0 test | start [args]" >&2
    exit 2
    ;;
esac
