#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono and Xvfb.
# Prints the closing line "N passed, N failed" and exits non-zero when a test fails.
set -u
cd "$(dirname "$0")"
dotnet build Collector.Tests.vbproj -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
out=bin/Debug/net48
runner=$(dirname "$(find "$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: *//')" -path '*xunit.runner.console/2.9.3/tools/net48/xunit.console.exe' | head -1)")
cp "$runner"/* "$out"/
cd "$out"
export MONO_IOMAP=all
# The sharing tests talk to a local FTP server standing in for the maker's (README).
rm -rf ftp && cp -r ../../../../stubs/serveur_ftp ftp
/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 2121 -w -d ftp >/dev/null 2>&1 &
ftp_pid=$!
sleep 1
# The tests write the registry (kept by Mono under $HOME): each run gets its own.
export HOME="$PWD/home"
mkdir -p "$HOME"
timeout -k 10 600 xvfb-run -a -s "-screen 0 1280x1024x24" mono --debug xunit.console.exe Collector.Tests.dll -parallel none -noshadow -xml resultats.xml
rc=$?
# Mono on Xvfb may abort at random (libgdiplus in a finalizer: a signal, rc >= 128) or, rarely,
# hang (stopped after 10 minutes: rc 124) before the runner ends: run the tests again, twice at most.
for essai in 2 3; do
    [ $rc -ge 128 ] || [ $rc -eq 124 ] || break
    echo "The test runner stopped on a signal or a time-out ($rc); running the tests again."
    timeout -k 10 600 xvfb-run -a -s "-screen 0 1280x1024x24" mono --debug xunit.console.exe Collector.Tests.dll -parallel none -noshadow -xml resultats.xml
    rc=$?
done
kill $ftp_pid 2>/dev/null
python3 - <<'PY'
import xml.etree.ElementTree as ET
try:
    a = ET.parse("resultats.xml").getroot().find("assembly")
    total, failed, skipped, errors = (int(a.get(k, 0)) for k in ("total", "failed", "skipped", "errors"))
    print(f"{total - failed - skipped} passed, {failed + errors} failed" + (f", {skipped} skipped" if skipped else ""))
except Exception:
    print("0 passed, 1 failed")
PY
exit $rc
