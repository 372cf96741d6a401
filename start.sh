#!/usr/bin/env bash
# Starts ElsaVia as its users run it: installs and starts the services it needs (.ci/services),
# builds it and runs it under Mono, on Xvfb where there is no display. Arguments go to the program.
set -euo pipefail
root="$(cd "$(dirname "$0")" && pwd)"
bash "$root/.ci/services"
dotnet build "$root/src/ElsaVia.vbproj" -nologo -v q
export PATH="$root/stubs:$PATH" MONO_IOMAP=all
cd "$root/src/bin/Debug"
run=(mono ElsaVia.exe "$@")
[ -n "${DISPLAY:-}" ] || run=(xvfb-run -a -s "-screen 0 1280x1024x24" "${run[@]}")
exec "${run[@]}"
