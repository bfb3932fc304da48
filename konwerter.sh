#!/usr/bin/env bash
# "bash konwerter.sh test": installs what is missing (Mono, Xvfb, PostgreSQL), starts the database
# stand-in, builds and runs the tests under Xvfb. "bash konwerter.sh start": the same, then starts the
# program (under xvfb-run when there is no display).
set -euo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth >/dev/null
fi
bash stubs/baza.sh
case "${1:-}" in
  test)
    dotnet build tests -nologo -v q
    runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
    set +e
    xvfb-run -a mono "$runner" tests/bin/Debug/net48/JKKonwerterFOTO.Tests.dll -noshadow | tee /tmp/konwerter-testy.log
    wynik=${PIPESTATUS[0]}
    set -e
    sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' /tmp/konwerter-testy.log |
      while read -r t e f s; do echo "xunit: $((t - e - f - s)) passed, $((e + f)) failed, $s skipped"; done
    exit "$wynik" ;;
  start)
    dotnet build src -nologo -v q
    exe=src/bin/Debug/net48/JKKonwerterFOTO.exe
    if [ -n "${DISPLAY:-}" ]; then exec mono "$exe"; else exec xvfb-run -a mono "$exe"; fi ;;
  *) echo "usage: bash konwerter.sh test|start" >&2; exit 2 ;;
esac
