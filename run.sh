#!/usr/bin/env bash
# "./run.sh start" builds and starts the program; "./run.sh test" builds and runs every test.
# Both run under Mono's Windows Forms (in Xvfb when there is no display) and first install the
# Debian packages that are missing.
set -euo pipefail
cd "$(dirname "$0")"
packages="mono-runtime mono-devel libmono-system-windows-forms4.0-cil libmono-i18n-west4.0-cil
  libmono-system-xml-linq4.0-cil libgdiplus xvfb xauth"
missing=$(for p in $packages; do dpkg -s "$p" >/dev/null 2>&1 || echo "$p"; done)
if [ -n "$missing" ]; then
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q --no-install-recommends $missing
fi
# The program's fixed C:\RenleRex paths land under the working folder.
export MONO_IOMAP=all
display() {
  if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1280x1024x24" "$@"; fi
}
case "${1:-}" in
  start)
    dotnet build src -c Release -nologo -v q
    home="data/C:/RenleRex/Function Generator mkII"
    mkdir -p "$home/Saved Projects" "$home/DAC Calibration Files"
    touch "$home/USBIDs.cfg"
    cd data
    display mono ../src/bin/Release/net48/FunctionGeneratormkII.exe
    ;;
  test)
    dotnet build tests/FunctionGeneratormkII.Tests -nologo -v q
    runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
    log=$(mktemp)
    # Mono may fail in its own clean-up after the summary, so the summary decides. libgdiplus
    # may also crash now and then in freeing a font on Mono's finalizer thread, and Mono then hangs
    # in its crash report; such a run is stopped and the tests run again, three times at most.
    for attempt in 1 2 3; do
      : >"$log"
      setsid timeout 1800 bash -c "$(declare -f display); display mono '$runner' \
        tests/FunctionGeneratormkII.Tests/bin/Debug/net48/FunctionGeneratormkII.Tests.exe -noshadow -noappdomain" \
        >"$log" 2>&1 &
      while kill -0 $! 2>/dev/null && ! grep -q "Native Crash Reporting" "$log"; do sleep 2; done
      sleep 2; pkill -KILL -s $! 2>/dev/null || true; wait $! 2>/dev/null || true
      cat "$log"
      if grep -q "Total: " "$log" || ! grep -q "Native Crash Reporting" "$log"; then break; fi
    done
    summary=$(grep -oE "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+" "$log" | tail -1)
    read -r total errors failed skipped <<<"$(echo "$summary" | tr -dc '0-9 ' | tr -s ' ')"
    total=${total:-0}; failed=$(( ${failed:-0} + ${errors:-1} ))
    echo "$(( total - failed - ${skipped:-0} )) passed, $failed failed"
    [ "$total" -gt 0 ] && [ "$failed" -eq 0 ]
    ;;
  *)
    echo "usage: ./run.sh start | ./run.sh test" >&2
    exit 2
    ;;
esac
