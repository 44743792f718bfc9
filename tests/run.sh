#!/usr/bin/env bash
# Builds WZCat and its tests, then runs the tests under Mono on a virtual X display,
# with HOME in the build folder so that Mono's registry files stay apart.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build WZCat.Tests.vbproj -nologo -v quiet
out=bin/Debug/net48
rm -rf "$out/home" && mkdir -p "$out/home"
runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
HOME="$PWD/$out/home" xvfb-run -a mono "$runner" "$out/WZCat.Tests.dll" -parallel none -noshadow | tee "$out/xunit.log"
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$out/xunit.log" |
    while read -r total errors failed skipped; do
        echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed, $skipped skipped"
    done
