#!/bin/sh
# Starts the Web API (002_IxmeLin/src) in Mono's xsp4, the host that stands in for IIS here,
# on 127.0.0.1. Usage: xsp4.sh [web root] [port]
set -e
here=$(cd "$(dirname "$0")" && pwd)
root=$(cd "${1:-$here/../../002_IxmeLin/src}" && pwd)
port=${2:-8080}
[ -f "$here/bin/xsp4tls.exe" ] || dotnet build "$here/xsp4tls.vbproj" -v q
[ -f "$here/bin/xsp4.exe" ] || mono "$here/bin/xsp4tls.exe"
export MONO_IOMAP=all MONO_PATH="$here/bin"
exec mono "$here/bin/xsp4.exe" --address 127.0.0.1 --port "$port" --root "$root" --applications "/:$root" --nonstop
