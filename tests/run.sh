#!/usr/bin/env bash
# Builds the solution and runs the tests under Mono and Xvfb against MariaDB on 127.0.0.1:3306, starting a
# private server there when none answers. Each test class reloads db/schema.sql into database customform.
set -eo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
data=/tmp/customform-db
sql="mariadb -uroot"
[ -S "$data/sock" ] && sql="mariadb -uroot --socket=$data/sock"
if ! mariadb-admin -h127.0.0.1 -P3306 --connect-timeout=2 ping >/dev/null 2>&1; then
  rm -rf "$data" && mkdir -p "$data"
  mariadb-install-db --user=root --datadir="$data" >/dev/null
  mariadbd --user=root --datadir="$data" --bind-address=127.0.0.1 --port=3306 --socket="$data/sock" >"$data/log" 2>&1 &
  sql="mariadb -uroot --socket=$data/sock"
  for _ in $(seq 60); do mariadb-admin -h127.0.0.1 -P3306 ping >/dev/null 2>&1 && break; sleep 1; done
fi
$sql -e "CREATE DATABASE IF NOT EXISTS customform; CREATE USER IF NOT EXISTS 'customform'@'127.0.0.1' IDENTIFIED BY 'customform';
  GRANT ALL ON customform.* TO 'customform'@'127.0.0.1';"
$sql customform < db/schema.sql
xvfb-run -a dotnet test tests/CustomForm.Tests/CustomForm.Tests.vbproj "$@"
