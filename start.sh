#!/bin/bash
# Builds and starts MiviDex as its self-extracting package would: stubs' AUMCT folder goes
# into the temp folder, and stubs/ (DiskPart's stand-in) onto PATH.
here="$(cd "$(dirname "$0")" && pwd)"
dotnet build "$here/src" -nologo -v q || exit 1
mkdir -p "${TMPDIR:-/tmp}/AUMCT" && cp -r "$here/stubs/AUMCT/bin" "${TMPDIR:-/tmp}/AUMCT/"
PATH="$here/stubs:$PATH" MONO_IOMAP=all exec mono "$here/src/bin/Debug/net48/MiviDex.exe" "$@"
