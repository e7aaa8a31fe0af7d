#!/usr/bin/env bash
# Builds, tests and starts the parts of the program; see README.md.
set -e
here=$(cd "$(dirname "$0")" && pwd)
cd "$here"
export MONO_IOMAP=all

# Runs a command on the current display, or on a new Xvfb one when none is set. Without -noreset,
# Xvfb resets when its last client leaves, and a program that connects meanwhile finds no display.
on_display() {
  if [ -n "$DISPLAY" ]; then "$@"; else xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" "$@"; fi
}

build() {
  dotnet build Fiskalizacija.slnx -nologo -v q
}

case "$1" in
  build) build ;;
  test)
    build
    runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net4*/xunit.console.exe | tail -1)
    failed=0
    for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
      home=$(mktemp -d)
      HOME=$home XDG_CONFIG_HOME=$home/.config xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" mono "$runner" "$dll" -noshadow || failed=1
    done
    exit $failed ;;
  zki) on_display mono 001_FiskalizacijaDEVcfSample/src/bin/Debug/net48/FiskalizacijaDEVcfSample.exe ;;
  systray)
    app=002_ValvitorFiskalizacijaDEVSysTray/src/bin/Debug/net48/ValvitorFiskalizacijaDEVSysTray.exe
    if [ -n "$DISPLAY" ]; then mono "$app"
    else xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" sh -c "trayer --edge top --align right --widthtype pixel --width 200 --heighttype pixel --height 32 & sleep 1; mono $app"; fi ;;
  explorer) on_display mono 004_ValvitorFiskalizacijaDEVExplorer/src/bin/Debug/net48/Valvitor.FiskalizacijaDEV.Explorer.exe ;;
  cis) mono stubs/CisServer/bin/Debug/net48/CisServer.exe "${2:?usage: $0 cis <port>}" ;;
  *) echo "usage: $0 build|test|zki|systray|explorer|cis <port>"; exit 2 ;;
esac
