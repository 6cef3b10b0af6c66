#!/usr/bin/env bash
# Stands in for the maker's servers: the two MySQL servers (library-db.example with library_books,
# db.example with update_db) and the host the update zip is downloaded from
# (www.softhouse.example), all on 127.0.0.1 of this machine: MariaDB from Debian with schema.sql,
# and python3's http.server serving the folder $UPDATES_DIR (the zip a try or a test puts there as
# latest.zip is http://www.softhouse.example/latest.zip). Idempotent: what already runs is kept.
set -euo pipefail
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
UPDATES_DIR=/srv/alretix-updates

for host in library-db.example db.example www.softhouse.example; do
  grep -Eq "^127\.0\.0\.1[[:space:]].*[[:space:]]$host([[:space:]]|$)" /etc/hosts || echo "127.0.0.1 $host" >> /etc/hosts
done

if ! mysqladmin ping --silent >/dev/null 2>&1; then
  install -d -o mysql -g mysql /run/mysqld
  setsid mysqld_safe --bind-address=127.0.0.1 </dev/null >/dev/null 2>&1 &
  for _ in $(seq 1 60); do mysqladmin ping --silent >/dev/null 2>&1 && break; sleep 0.5; done
fi
mysql < "$HERE/schema.sql"

mkdir -p "$UPDATES_DIR"
if ! (exec 3<>/dev/tcp/127.0.0.1/80) 2>/dev/null; then
  setsid python3 -m http.server 80 --bind 127.0.0.1 --directory "$UPDATES_DIR" </dev/null >/dev/null 2>&1 &
  for _ in $(seq 1 40); do (exec 3<>/dev/tcp/127.0.0.1/80) 2>/dev/null && break; sleep 0.25; done
fi
