#!/usr/bin/env bash
# Starts the menu stand-in on the sample company: the project's own MariaDB (stubs/db.sh), a
# build, then the menu under Mono. An optional argument is a voucher number to open the form on.
set -e
cd "$(dirname "$0")/.."
bash stubs/db.sh
dotnet build stubs/Menu/Menu.vbproj -nologo -v q
MONO_IOMAP=all exec mono stubs/Menu/bin/Debug/net48/Menu.exe "$@"
