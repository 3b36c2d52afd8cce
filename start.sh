#!/usr/bin/env bash
# 啟動程式：建置程式與 SQL Server 替身，啟動替身(第一次時依 src/Database 建立資料庫，並複製平台替身的範例資料)，
# 再開啟程式；程式結束時一併結束替身。設定檔 src/SeltaLor.ini 指向本機 127.0.0.1,14330。
# 字型依 fonts.conf(表單的中文字用 fonts-arphic-uming 的 AR PL UMing)。
set -e
cd "$(dirname "$0")"
export FONTCONFIG_FILE="$PWD/fonts.conf"
dotnet build src -nologo -v q
dotnet build stubs/SqlServerStandIn -nologo -v q
out=src/bin/Debug/net48
data=$out/StandInData
mkdir -p "$data/sql"
# 結構檔比資料庫新時，重新建立資料庫，平台替身的範例資料也重新複製(權杖與資料庫的開始資料一致)
cpflag=-rn
if [ -n "$(find src/Database -newer "$data/sql/seltalor.db" 2>/dev/null)" ]; then rm -f "$data"/sql/*.db; cpflag=-r; fi
cp $cpflag stubs/Shopee/sample/. stubs/MomoSDK/sample/. "$data/"
mono stubs/SqlServerStandIn/bin/Debug/net48/SqlServerStandIn.exe 14330 "$data/sql" src/Database > "$data/standin.out" 2> "$data/standin.log" &
pid=$!
trap 'kill $pid' EXIT
until grep -q LISTENING "$data/standin.out"; do
  kill -0 $pid
  sleep 0.2
done
cd "$out"
MONO_IOMAP=all mono SeltaLor.exe
