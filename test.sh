#!/bin/bash
cd "$(dirname "$0")"
setsid bash start.sh & site=$!
trap "kill -- -$site" EXIT
dotnet build tests/Tests.vbproj -nologo -v q -o tests/bin || exit 1
for i in $(seq 120); do curl -sf -o /dev/null 127.0.0.1:8080/default_getscreenwidth.aspx && break; sleep 1; done
mono tests/bin/Tests.exe
