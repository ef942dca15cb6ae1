#!/usr/bin/env bash
# Builds both parts (the report program, then the program) and runs the tests under Mono.
# Needs MariaDB on 127.0.0.1:3306 (ELRELIX_DB_USER / ELRELIX_DB_PASS, default elrelix/elrelix)
# and a display for the forms (xvfb-run is used when DISPLAY is unset).
set -u
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
fallos=0
registro=$(mktemp)
dotnet build ElreLix.Informes/src/ElreLixInformes.vbproj -v q -nologo -clp:ErrorsOnly || fallos=1
dotnet build ElreLix/src/ElreLix.vbproj -v q -nologo -clp:ErrorsOnly || fallos=1
dotnet build tests/ElreLix.Tests/ElreLix.Tests.vbproj -v q -nologo -clp:ErrorsOnly -o tests/ElreLix.Tests/out || fallos=1
# The runner sits beside the program and runs the tests in its own AppDomain (-noappdomain), so
# that My.Application.Info.DirectoryPath is the program's folder, with its data, as when it starts.
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/* tests/ElreLix.Tests/out/
runner=tests/ElreLix.Tests/out/xunit.console.exe
envolver=""
[ -n "${DISPLAY:-}" ] || envolver="xvfb-run -a"
# -verbose names each test as it starts and ends, so a run cut short by the timeout names the one it
# was in. The runner is the timeout's own child, so that a runner hung past it is killed, with the
# programs it started (ElreLix.Informes.exe), which would otherwise keep the log's pipe open.
# Mono 6.8 with libgdiplus 6.1 now and then aborts the whole runner in native code (a double free
# under GdipDeleteFont, seen once in a whole run); a run that ends with no summary is made once more.
# The program is Spanish: dates and amounts are read and written in the es-ES culture.
for intento in 1 2; do
    LANG=es_ES.UTF-8 $envolver timeout -k 30 2000 mono "$runner" tests/ElreLix.Tests/out/ElreLix.Tests.dll -noshadow -noappdomain -parallel none -verbose 2>&1 | tee "$registro"
    grep -qE "Total: [0-9]+" "$registro" && break
done
total=$(grep -oE "Total: [0-9]+" "$registro" | tail -1 | grep -oE "[0-9]+")
fallidos=$(( $(grep -oE "Failed: [0-9]+" "$registro" | tail -1 | grep -oE "[0-9]+" || echo 1) + $(grep -oE "Errors: [0-9]+" "$registro" | tail -1 | grep -oE "[0-9]+" || echo 0) ))
[ -n "$total" ] || { total=0; fallidos=1; }
echo "$(( total - fallidos < 0 ? 0 : total - fallidos )) passed, $fallidos failed"
[ "$fallidos" -eq 0 ] && [ "$fallos" -eq 0 ]
