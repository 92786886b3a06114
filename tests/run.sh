#!/usr/bin/env bash
# テストを実行する: ビルドし、専用の HOME と Xvfb の下で xunit のコンソール ランナーを Mono で動かす。
# 無線機のスタンドインが /dev/ttyUSB0 と /dev/ttyUSB1 にリンクを作るので root で実行する。
set -euo pipefail
cd "$(dirname "$0")"
dotnet build TALNETIA.Tests.vbproj -v q -nologo
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
export HOME=$(mktemp -d) MONO_IOMAP=all
mkdir -p "$HOME/.mono" && cp ../stubs/mono-config "$HOME/.mono/config"
set +e
xvfb-run -a mono "$runner" bin/Debug/net48/TALNETIA.Tests.dll -parallel none -noshadow "$@" | tee "$HOME/out.txt"
status=${PIPESTATUS[0]}
awk '/Total: /{gsub(",","");for(i=1;i<=NF;i++){if($i=="Total:")t=$(i+1);if($i=="Failed:")f=$(i+1)}} END{print "tests: " t-f " passed, " f " failed"}' "$HOME/out.txt"
exit $status
