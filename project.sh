#!/usr/bin/env bash
# One entry for every part: ./project.sh setup | build | test | example | start
set -euo pipefail
cd "$(dirname "$0")"
PROJECTS=(src/DALNOLIX.GaugeDebug/DALNOLIXGaugeDebug.vbproj tests/*/*.vbproj examples/*/*.vbproj)
PROGRAM=src/DALNOLIX.GaugeDebug/bin/Debug/net48/DALNOLIXGaugeDebug.exe
SHIM=$PWD/stubs/ioctlshim/ioctlshim.so
RUNNER=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe

setup() {
    local missing=()
    for p in mono-complete xvfb gcc python3; do dpkg -s "$p" >/dev/null 2>&1 || missing+=("$p"); done
    if [ ${#missing[@]} -gt 0 ]; then
        apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y "${missing[@]}"
    fi
}

build() {
    gcc -shared -fPIC -O2 -o "$SHIM" stubs/ioctlshim/ioctlshim.c -ldl
    for p in "${PROJECTS[@]}"; do dotnet build -nologo -v q "$p"; done
}

# The device stand-in on /dev/ttyUSB0 (settings: stubs/EnrafDevice/enraf_device.py --help), then
# the program on $DISPLAY, or on a virtual display when none is given.
start() {
    python3 stubs/EnrafDevice/enraf_device.py "$@" &
    trap "kill $! 2>/dev/null" EXIT
    sleep 1
    if [ -n "${DISPLAY:-}" ]; then
        MONO_IOMAP=all LD_PRELOAD="$SHIM" mono "$PROGRAM"
    else
        MONO_IOMAP=all LD_PRELOAD="$SHIM" xvfb-run -a -s "-screen 0 1280x800x24" mono "$PROGRAM"
    fi
}

run_tests() {
    local passed=0 failed=0 line total errors fails skipped
    for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
        out=$(MONO_IOMAP=all LD_PRELOAD="$SHIM" xvfb-run -a mono "$RUNNER" "$dll" 2>&1) || true
        echo "$out"
        line=$(echo "$out" | grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" | tail -1)
        if [ -z "$line" ]; then failed=$((failed + 1)); continue; fi
        set -- $(echo "$line" | grep -oE "[0-9]+")
        total=$1 errors=$2 fails=$3 skipped=$4
        passed=$((passed + total - errors - fails - skipped))
        failed=$((failed + errors + fails))
    done
    echo "$passed passed, $failed failed"
    [ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]
}

case "${1:-build}" in
    setup) setup ;;
    build) setup; build ;;
    test) setup; build; run_tests ;;
    example) setup; build; mono examples/ShareModuleExample/bin/Debug/net48/ShareModuleExample.exe "${@:2}" ;;
    start) setup; build; start "${@:2}" ;;
    *) echo "usage: $0 setup|build|test|example|start" >&2; exit 2 ;;
esac
