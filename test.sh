#!/usr/bin/env bash
# Builds every project and runs every test (xunit under mono, in a virtual X display).
set -euo pipefail
cd "$(dirname "$0")"
for proj in 002_SyviZo/tests/SyviZo.Tests.vbproj 001_DrareLin/tests/DrareLin.Tests.csproj 001_DrareLin/example/DrareLin.Example.csproj; do
    dotnet build "$proj" -nologo -v q -clp:ErrorsOnly
done
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
out=$(mktemp)
status=0
MONO_IOMAP=all PATH="$PWD/stubs/bin:$PATH" xvfb-run -a -s "-screen 0 1280x1024x24" \
    mono "$runner" 002_SyviZo/tests/bin/Debug/net48/SyviZo.Tests.dll 001_DrareLin/tests/bin/Debug/net48/DrareLin.Tests.dll \
    -noshadow -parallel none 2>&1 | tee "$out" || status=$?
# xunit's summary lines read "Total: T, Errors: E, Failed: F, Skipped: S"; add them up.
awk -F'[:,] *' '/^ +(SyviZo|DrareLin)\.Tests +Total:/ { t += $2; e += $4; f += $6; s += $8 }
    END { printf "%d passed, %d failed, %d skipped\n", t - f - e - s, f + e, s; exit (f + e > 0) }' "$out" || status=1
rm -f "$out"
exit $status
