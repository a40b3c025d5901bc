#!/usr/bin/env bash
# bash run.sh test   installs what is missing, starts MariaDB, loads the schema and runs the tests
# bash run.sh start  the same setup, sample rows, the FE API stand-in on port 8085, then the program
set -eu
cd "$(dirname "$0")"
dpkg -s mono-complete xvfb mariadb-server >/dev/null 2>&1 ||
    { apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb mariadb-server; }
if ! mysqladmin ping --silent 2>/dev/null; then
    mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
    (mysqld_safe >/dev/null 2>&1 &)
    for i in $(seq 60); do mysqladmin ping --silent 2>/dev/null && break; sleep 1; done
fi
mysql < src/schema.sql
pantalla() { if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a "$@"; fi; }
case "${1:-}" in
test)
    pantalla dotnet test tests ;;
start)
    dotnet build src && dotnet build stubs/FeApi
    mysql < stubs/sample.sql
    mono stubs/FeApi/bin/Debug/net48/FeApi.exe 8085 &
    trap 'kill $!' EXIT
    pantalla mono src/bin/Debug/net48/IntegradorNew.exe ;;
*)
    echo "usage: bash run.sh test|start" >&2; exit 2 ;;
esac
