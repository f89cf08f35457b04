#!/bin/bash
cd "$(dirname "$0")" && dotnet build src/App.vbproj -nologo -v q || exit 1
nginx -p "$PWD" -c nginx.conf & trap "kill $!" EXIT
PATH="$PWD/stubs:$PATH" fastcgi-mono-server4 /applications=/:src /socket=tcp:127.0.0.1:9000
