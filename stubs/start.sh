#!/usr/bin/env bash
# Starts the program under Mono with its stand-ins: the local server for the licence server and the school site
# (reached through http_proxy, set for the program alone), the browser engine (MONO_BROWSER_ENGINE=webkit) and the PDF printer.
set -e
cd "$(dirname "$0")/.."
bash stubs/setup.sh >/dev/null
mono stubs/Server/bin/Debug/net48/Server.exe 8642 &
server=$!
trap 'kill $server' EXIT
cd src/bin/Debug/net48
http_proxy=http://127.0.0.1:8642 MONO_BROWSER_ENGINE=webkit mono ozurluozursuz.exe
