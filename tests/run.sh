#!/usr/bin/env bash
# Builds the solution and runs the tests under Mono; ends with the line "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all LANG=fi_FI.UTF-8
export HOME="${TEST_HOME:-$(mktemp -d)}"  # the program keeps its files under My Documents
# The tests' viewer: an xdg-open that only writes what it is asked to open to $HOME/opened
mkdir -p "$HOME/bin" && printf '#!/bin/sh\nprintf "%%s\\n" "$1" >>"$HOME/opened"\n' >"$HOME/bin/xdg-open" && chmod +x "$HOME/bin/xdg-open"
export PATH="$HOME/bin:$PATH"
dotnet build Program.sln -v q -nologo 2>&1 | grep -E ' error |rror\(s\)' | sort -u
[ "${PIPESTATUS[0]}" -eq 0 ] || { echo "build failed"; echo "0 passed, 1 failed"; exit 1; }
cd tests/bin/Debug
out=$(xvfb-run -a mono xunit.console.exe Tests.dll -noshadow -parallel none "$@" 2>&1); rc=$?
echo "$out" | grep -vE '^\s+(Discover|Start|Finish)'
summary=$(echo "$out" | grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' | tail -1)
read -r total errors failed skipped <<<"$(echo "$summary" | grep -o '[0-9]\+' | xargs)"
[ -n "${total:-}" ] || { echo "0 passed, 1 failed"; exit 1; }
echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed"
[ "$rc" -eq 0 ] && [ $((errors + failed)) -eq 0 ]
