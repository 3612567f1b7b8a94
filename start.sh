#!/usr/bin/env bash
# Starts the program: builds it if needed, starts PostgreSQL and the SQL Server stand-in if they are
# not running, then the program under Mono (under Xvfb where there is no display).
# Usage: ./start.sh [/DB:name] [/MODE:Selvevo]     (default database: demo)
set -e
cd "$(dirname "$0")"
[ -f Perhonen/src/bin/Debug/Perhonen.exe ] || dotnet build Program.sln -v q -nologo
sh stubs/SqlServer/start.sh 1433
args=("$@"); [[ " $* " == *" /DB:"* ]] || args+=("/DB:demo")
run=(); [ -n "${DISPLAY:-}" ] || run=(xvfb-run -a)
cd Perhonen/src/bin/Debug
MONO_IOMAP=all LANG=fi_FI.UTF-8 exec "${run[@]}" mono Perhonen.exe /SERVER:127.0.0.1,1433 /USER:sa /PASSWORD:Sa-Stub-2024 "${args[@]}"
