#!/usr/bin/env bash
# Builds the whole suite: the native stand-ins (stubs/native) first, then every managed project of Suite.sln.
set -euo pipefail
cd "$(dirname "$0")"
bash stubs/native/build.sh
dotnet build Suite.sln -c Debug -nologo -v:minimal
