#!/usr/bin/env bash
# Builds the site, starts PostgreSQL (loading the schema and sample data on first use),
# fastcgi-mono-server4 with src/ as the web root, and nginx on 127.0.0.1:8080.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build src/App.vbproj -v q -nologo
scripts/db.sh
mkdir -p .run/tmp
if ! pgrep -f "fastcgi-mono-server4.*tcp:127.0.0.1:9000" >/dev/null; then
  nohup fastcgi-mono-server4 /applications=/:"$PWD/src/" /socket=tcp:127.0.0.1:9000 >.run/mono.log 2>&1 &
fi
[ -f .run/nginx.pid ] && kill -0 "$(cat .run/nginx.pid)" 2>/dev/null || nginx -p "$PWD/.run/" -c "$PWD/host/nginx.conf"
until curl -s -o /dev/null http://127.0.0.1:8080/Login.aspx; do sleep 1; done
echo "Open http://127.0.0.1:8080/Login.aspx?UserCode=U1&UserName=Asha&HoCode=H1&DoCode=D1&ReturnUrl=%2FEMR%2FIPConsult.aspx%3Fpt_no%3DP1001%26IpNo%3DIP1001%26DoCode%3DD1%26Admitdate%3D10%2F12%2F2026%26CvSlno%3DCV1%26TrSlno%3D"
