#!/usr/bin/env bash
# Starts the site: PostgreSQL with the schema (kept in .data/pg), fastcgi-mono-server4 and nginx.
source "$(dirname "$0")/setup.sh"
install_missing
build
stop_site
runuser -u postgres -- $pg/pg_ctl -D "$data/pg" status >/dev/null 2>&1 || start_db "$data/pg"
start_site
echo "$page_url"
