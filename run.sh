#!/usr/bin/env bash
# ./run.sh start: builds the program and the stand-in in stubs/, then starts the program.
# ./run.sh test:  builds both and runs the tests.
# Either way Mono finds the stand-in on LD_LIBRARY_PATH, the simulated devices are the files in
# HID_DEVICE_DIR (devices/ by default), and the window opens under Xvfb where there is no display.
set -euo pipefail
cd "$(dirname "$0")"
make -s -C stubs
export LD_LIBRARY_PATH="$PWD/stubs${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
export HID_DEVICE_DIR="${HID_DEVICE_DIR:-$PWD/devices}"
mkdir -p "$HID_DEVICE_DIR"
display=()
[ -n "${DISPLAY:-}" ] || display=(xvfb-run -a -s "-screen 0 1024x768x24")
case "${1:-}" in
    start)
        dotnet build src -nologo -v q
        exec "${display[@]}" mono src/bin/Debug/net48/VBSample.exe ;;
    test)
        exec "${display[@]}" dotnet test tests -nologo ;;
    *)
        echo "usage: $0 start|test" >&2
        exit 2 ;;
esac
