#!/bin/bash
# Builds the site and serves src/ on http://127.0.0.1:8080 until stopped; "bash start.sh test" runs the tests against it instead.
set -e
cd "$(dirname "$0")"
dotnet build src/App.vbproj
if [ ! -f src/App_JScript/jquery-1.12.4.min.js ]; then
    npm install --no-save --no-package-lock jquery@1.12.4
    mkdir -p src/App_JScript && cp node_modules/jquery/dist/jquery.min.js src/App_JScript/jquery-1.12.4.min.js
fi
[ -f src/App_Data/app.db ] || sqlite3 src/App_Data/app.db < src/App_Data/schema.sql
mkdir -p run
trap 'kill $(jobs -p) 2>/dev/null' EXIT
# The mail server's stand-in: prints each message it receives
/usr/bin/python3 -u -m aiosmtpd -n -l 127.0.0.1:2525 > run/mail.log 2>&1 &
PATH="$PWD/stubs:$PATH" fastcgi-mono-server4 /applications=/:"$PWD/src/" /socket=tcp:127.0.0.1:9000 > run/fastcgi.log 2>&1 &
nginx -p "$PWD" -c "$PWD/nginx.conf" &
timeout 120 bash -c 'until curl -sfo /dev/null http://127.0.0.1:8080/navigation/processnode.aspx; do sleep 1; done'
if [ "$1" = test ]; then dotnet test tests; else wait; fi
