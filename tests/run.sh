#!/usr/bin/env bash
# Installs what is missing, builds the program and its tests, and runs the tests under Xvfb
# with MONO_IOMAP=all and a fresh HOME, so no user's files are touched.
set -eo pipefail
cd "$(dirname "$0")/.."
need=""
for p in mono-runtime libmono-system-windows-forms4.0-cil libmono-system-xml-linq4.0-cil mono-devel xvfb xauth; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y $need
fi
dotnet build tests
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
home=$(mktemp -d)
mkdir -p "$home/.config"
HOME="$home" MONO_IOMAP=all xvfb-run -a mono "$runner" tests/bin/Debug/net48/todo.Tests.exe -noshadow -parallel none | tee "$home/out.txt" || true
read -r total errors failed skipped < <(sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$home/out.txt")
echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed, $((skipped)) skipped"
[ "$((total))" -gt 0 ] && [ "$((errors + failed))" = 0 ]
