#!/usr/bin/env bash
# 必要なものを入れ、PostgreSQL とサンプルデータを用意し、ビルドしてテストを走らせる。
set -euo pipefail
cd "$(dirname "$0")/.."
export DEBIAN_FRONTEND=noninteractive
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v xdotool >/dev/null || ! command -v pg_ctlcluster >/dev/null; then
  apt-get update -qq
  apt-get install -y -qq mono-devel libgdiplus xvfb xdotool fonts-ipafont-gothic postgresql >/dev/null
fi
bash stubs/db/setup.sh
dotnet build tests/H0302NZ.Tests/H0302NZ.Tests.vbproj -c Release -nologo -v q
out=tests/H0302NZ.Tests/bin/Release/net48
xvfb-run -a -s "-screen 0 1280x1024x24" env MONO_IOMAP=all mono "$out/xunit.console.exe" "$out/H0302NZ.Tests.dll" -noappdomain -parallel none
