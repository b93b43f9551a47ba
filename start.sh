#!/usr/bin/env bash
# Builds and starts the program (or, with the argument "example", the C# library's example) from
# its output folder, with the two stand-ins: the sites server as http_proxy and the mono-webkit
# page engine.
set -e
cd "$(dirname "$0")"
project=src/App.vbproj; out=src/bin/Debug/net48; exe=App.exe
if [ "$1" = example ]; then
  project=examples/BrowserExample; out=examples/BrowserExample/bin/Debug/net48; exe=BrowserExample.exe
fi
dotnet build "$project" -nologo -v quiet
ports=$(mktemp)
python3 stubs/sites/serve.py 0 > "$ports" &
trap 'kill $!; rm -f "$ports"' EXIT
until [ -s "$ports" ]; do sleep 0.1; done
cd "$out"
MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit http_proxy="http://127.0.0.1:$(head -1 "$ports")" mono "$exe"
