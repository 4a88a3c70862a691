#!/usr/bin/env bash
# Builds and starts the program under Mono with the stand-ins from stubs/: the site server, which
# the browsers reach as their http_proxy, and mono-webkit.dll (the browser engine and the Internet
# Explorer stand-in) next to the exe. The server stops when the program ends.
set -e
cd "$(dirname "$0")"
for p in src stubs/MonoWebKit stubs/SiteServer; do dotnet build "$p" -nologo -v q; done
cp stubs/MonoWebKit/bin/Debug/net48/mono-webkit.dll src/bin/Debug/net48/
port=${SITE_PORT:-8642}
mono stubs/SiteServer/bin/Debug/net48/SiteServer.exe "$port" &
server=$!
trap 'kill $server' EXIT
until (echo > "/dev/tcp/127.0.0.1/$port") 2>/dev/null; do sleep 0.2; done
MONO_BROWSER_ENGINE=webkit MONO_IOMAP=all http_proxy=http://127.0.0.1:$port mono src/bin/Debug/net48/WebWindowsApplication1.exe "$@"
