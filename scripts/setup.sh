#!/bin/bash
# Installs what the build, the start and the tests need on a fresh Debian machine (run as root; no prompts).
set -euo pipefail
cd "$(dirname "$0")/.."
need=()
for p in mono-complete mono-fastcgi-server4 nginx-light mariadb-server mariadb-client; do
  dpkg -s "$p" >/dev/null 2>&1 || need+=("$p")
done
if [ ${#need[@]} -gt 0 ]; then
  export DEBIAN_FRONTEND=noninteractive
  apt-get update -qq
  apt-get install -y -qq --no-install-recommends "${need[@]}" >/dev/null
fi
# Mono's ASP.NET binds the VB runtime from the GAC; Debian has no package for it, the machine image places it.
if ! ls /usr/lib/mono/gac/Microsoft.VisualBasic/*/Microsoft.VisualBasic.dll >/dev/null 2>&1; then
  echo "setup: Microsoft.VisualBasic.dll is missing from Mono's GAC (/usr/lib/mono/gac/Microsoft.VisualBasic)" >&2
  exit 1
fi
command -v dotnet >/dev/null || { echo "setup: the .NET SDK (dotnet) is missing" >&2; exit 1; }
dotnet restore App.sln -v q
