#!/bin/sh
# Builds the program, its stand-ins (stubs/) and the tests, then runs the tests under Xvfb.
# The last line it prints is "N passed, N failed"; it exits non-zero on any failure.
set -e
cd "$(dirname "$0")"
dotnet build tests/FBPLAY2.Tests.vbproj -nologo -v q
# The help file the Help menu opens: chmcmd writes fbplay.chm beside its project; it goes beside the program.
(cd src/help && chmcmd fbplay.hhp >/dev/null)
for out in src/bin/Debug/net48 tests/bin/Debug/net48; do
  cp src/help/fbplay.chm $out/
  gcc -shared -fPIC -O2 -o $out/libkernel32.so stubs/native/kernel32.c
  gcc -shared -fPIC -O2 -pthread -o $out/libwinmm.so stubs/native/winmm.c
  gcc -shared -fPIC -O2 -o $out/ovdec.dll stubs/native/ovdec.c -lvorbisfile
done
# The runner goes beside the tests, so that the program's start-up folder is that folder.
runner=$(dotnet nuget locals global-packages --list | sed 's/^[^ ]* //')xunit.runner.console/2.9.3/tools/net48
cp "$runner"/xunit.console.exe* "$runner"/xunit.runner.*.dll tests/bin/Debug/net48/
cd tests/bin/Debug/net48
log=$(mktemp)
# The tests get a home of their own, where Mono's file dialog keeps its last folder; it falls
# back to ~/Desktop when that folder (or the one the program asks for) is gone.
# They run under a Japanese locale, as the program does, for its ANSI code page 932.
home=$(mktemp -d)
mkdir "$home/Desktop"
set +e
HOME=$home LANG=ja_JP.UTF-8 MONO_IOMAP=all timeout 900 xvfb-run -a mono xunit.console.exe FBPLAY2.Tests.dll -noshadow -parallel none "$@" >"$log" 2>&1
rc=$?
set -e
cat "$log"
summary=$(grep -E "Total: [0-9]+" "$log" | tail -1)
rm -rf "$log" "$home"
total=$(echo "$summary" | sed -E 's/.*Total: ([0-9]+).*/\1/')
failed=$(echo "$summary" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
errors=$(echo "$summary" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
skipped=$(echo "$summary" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
[ -n "$summary" ] || { total=0; failed=1; errors=0; skipped=0; }
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed"
[ "$rc" -eq 0 ] && [ "$((failed + errors))" -eq 0 ]
