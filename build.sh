#!/usr/bin/env bash
# bash build.sh              builds everything and runs all tests
# bash build.sh example ...  builds, then starts the example (arguments are handed on)
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Security.slnx -c Release -nologo -v quiet
# Forms need a display with a window manager (Mono raises Form.Activated only through one): use the display there
# is, else a virtual one where mono starts once openbox has (its --startup command ran) and openbox stops after mono.
run() {
  if [ -n "${DISPLAY:-}" ]; then mono "$@"
  else xvfb-run -a -s "-screen 0 1280x1024x24" bash -c 'ready=$(mktemp -u); openbox --startup "touch $ready" & trap "kill $!; rm -f $ready" EXIT
    for i in $(seq 100); do [ -e "$ready" ] && break; sleep 0.1; done; mono "$@"' run "$@"; fi
}
case "${1:-test}" in
  test)
    packages=$(dotnet msbuild tests/Tests.vbproj -getProperty:NuGetPackageRoot)
    # -noappdomain: Mono now and then hangs unloading a test domain that has run WinForms.
    run "${packages%/}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" tests/bin/Release/VelmeNex.Tests.dll -noappdomain ;;
  example)
    shift; run example/bin/Release/Example.exe "$@" ;;
  *) echo "usage: bash build.sh [test | example [arguments]]" >&2; exit 2 ;;
esac
