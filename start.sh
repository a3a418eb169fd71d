#!/usr/bin/env bash
# Starts the AD60 App with the analyser stand-in on a socat pty pair whose one end is
# /dev/ttyUSB0. Arguments starting with -- go to the stand-in (its battery and identity, see
# stubs/AnalyserStandIn/AnalyserStandIn.cs), others to the program. Ends the stand-in and socat
# when the program closes.
set -euo pipefail
cd "$(dirname "$0")"
standin=() program=()
while [ $# -gt 0 ]; do
  case "$1" in --*) standin+=("$1" "$2"); shift 2 ;; *) program+=("$(realpath "$1")"); shift ;; esac
done

dotnet build stubs/SerialLauncher/SerialLauncher.csproj -nologo -v q   # the program, the launcher, stubs/bin/ptyioctl.so
dotnet build stubs/AnalyserStandIn/AnalyserStandIn.csproj -nologo -v q

# A printer for Print (J20): CUPS with its PDF queue, where none is set up (PDFs land in ~/PDF).
if command -v cupsd >/dev/null && ! lpstat -d 2>/dev/null | grep -q ':'; then
  pgrep -x cupsd >/dev/null || cupsd
  lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null && lpadmin -d PDF
fi

run=$(mktemp -d) socat_pid="" standin_pid=""
trap 'kill $standin_pid $socat_pid 2>/dev/null; rm -rf "$run"' EXIT
socat PTY,link=/dev/ttyUSB0,raw,echo=0 PTY,link="$run/device",raw,echo=0 &
socat_pid=$!
for _ in $(seq 50); do [ -e "$run/device" ] && break; sleep 0.1; done
mono stubs/AnalyserStandIn/bin/Debug/net48/AnalyserStandIn.exe --port "$run/device" ${standin[@]+"${standin[@]}"} > "$run/standin.log" &
standin_pid=$!

case "${LANG:-C}" in C|C.*|POSIX) LANG=en_US.UTF-8 ;; esac
x=(); [ -n "${DISPLAY:-}" ] || x=(xvfb-run -a -s "-screen 0 1400x1000x24")
preload="$PWD/stubs/bin/ptyioctl.so"
cd stubs/SerialLauncher/bin/Debug/net48   # the program's folder: its temp log goes there
LANG=$LANG MONO_IOMAP=all LD_PRELOAD="$preload" ${x[@]+"${x[@]}"} mono SerialLauncher.exe ${program[@]+"${program[@]}"}
