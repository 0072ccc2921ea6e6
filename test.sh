#!/usr/bin/env bash
# Installs what a fresh machine lacks (Debian's Mono, its FastCGI server, nginx, SQLite, Chromium),
# builds the site (with CKEditor from npm) and runs the tests against it, some in headless Chromium.
set -eu
cd "$(dirname "$0")"
if ! command -v fastcgi-mono-server4 >/dev/null || ! command -v nginx >/dev/null || ! command -v sqlite3 >/dev/null \
   || ! command -v curl >/dev/null || ! command -v chromedriver >/dev/null || [ ! -f /usr/lib/mono/4.5/Mono.Data.Sqlite.dll ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq nginx-light mono-fastcgi-server4 mono-runtime \
    libmono-sqlite4.0-cil libmono-system-web4.0-cil sqlite3 curl chromium chromium-driver > /dev/null
fi
dotnet build src/App.vbproj -nologo -v q
dotnet test tests/Tests.vbproj -nologo
