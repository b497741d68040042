#!/usr/bin/env bash
# Installs what is missing (Debian packages), builds every part and runs all tests under Mono.
set -u
cd "$(dirname "$0")"
need=""
for p in mono-complete xvfb xauth python3-pyftpdlib python3-openssl openssl; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null || exit 1
fi
dotnet build DirectoryFtp.slnx -v q -nologo || exit 1
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
export MONO_IOMAP=all
out=$(mktemp)
xvfb-run -a mono "$runner" */tests/bin/Debug/net48/*.Tests.dll -parallel none -noshadow 2>&1 | tee "$out"
awk -F'[:,] *' '/Total: /{for(i=1;i<NF;i++){if($i~/Total$/)t+=$(i+1);if($i=="Errors"||$i=="Failed")f+=$(i+1);if($i=="Skipped")s+=$(i+1)}}
  END{printf "%d passed, %d failed\n", t-f-s, f; exit (f>0||t==0)}' "$out"
