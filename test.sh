#!/usr/bin/env bash
# Builds and runs the tests against a throwaway PostgreSQL cluster, and stops what it started.
source "$(dirname "$0")/setup.sh"
install_missing chromium:chromium chromedriver:chromium-driver
stop_site
stop_db "$data/pg"
tmp=$(mktemp -d) && chmod 755 "$tmp"
trap 'stop_site; stop_db "$tmp/pg"; rm -rf "$tmp"' EXIT
start_db "$tmp/pg"
build
start_site
dotnet test "$root/tests/App.Tests.vbproj" -nologo
