#!/usr/bin/env bash
# Builds SRIM and its tests, then runs the tests under Mono on a virtual display.
# Ends with the line "N passed, N failed"; exits non-zero when a test fails.
set -uo pipefail
cd "$(dirname "$0")"
# The print tests print to the stand-in PDF printer of the README's Printing section.
if command -v cupsd > /dev/null; then
    pgrep -x cupsd > /dev/null || cupsd
    for i in $(seq 20); do lpstat -r | grep -q "is running" && break; sleep 0.5; done
    lpstat -p PDF > /dev/null 2>&1 ||
        lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2> /dev/null && lpoptions -d PDF > /dev/null
fi
dotnet build SRIM.Tests.vbproj -c Release -nologo -v q || exit 1
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
export MONO_IOMAP=all
log=$(mktemp)
# A window manager, as on a desktop: without one, Mono raises no Activated events.
xvfb-run -a -s "-screen 0 1280x1024x24" bash -c 'openbox & sleep 1; mono "$0" "$@"' \
    "$runner" bin/Release/net48/SRIM.Tests.dll -parallel none -noshadow "$@" | tee "$log"
status=${PIPESTATUS[0]}
summary=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*' "$log" | tail -1)
total=$(echo "$summary" | sed -E 's/Total: ([0-9]+).*/\1/')
failed=$(echo "$summary" | sed -E 's/.*Errors: ([0-9]+), Failed: ([0-9]+)/\1 + \2/')
failed=$(( ${failed:-1} ))
echo "$(( ${total:-0} - failed )) passed, $failed failed"
exit $status
