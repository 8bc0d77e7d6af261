#!/usr/bin/env bash
# One entry for every part: ./project.sh setup | build | test | example | start
set -euo pipefail
cd "$(dirname "$0")"
PROJECTS=(tests/*/*.vbproj examples/*/*.vbproj)
RUNNER=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe

setup() {
    local missing=()
    for p in mono-complete xvfb; do dpkg -s "$p" >/dev/null 2>&1 || missing+=("$p"); done
    if [ ${#missing[@]} -gt 0 ]; then
        apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y "${missing[@]}"
    fi
}

build() {
    for p in "${PROJECTS[@]}"; do dotnet build -nologo -v q "$p"; done
}

run_tests() {
    local passed=0 failed=0 line total errors fails skipped
    for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
        out=$(MONO_IOMAP=all xvfb-run -a mono "$RUNNER" "$dll" 2>&1) || true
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
    *) echo "usage: $0 setup|build|test|example" >&2; exit 2 ;;
esac
