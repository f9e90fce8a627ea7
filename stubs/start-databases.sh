#!/bin/bash
# Brings up the program's databases on this machine; safe to run again.
#  - PostgreSQL (Debian's cluster) behind the SQL Server stand-in (stubs/SqlServer), with a role for it;
#  - the SQL Server catalogs as PostgreSQL databases: arrecadacao (the program's, its data kept) and
#    BWarrecadacao_pdf (the PDF store) with the schema src/Database/Arrecadacao*.sql, and
#    arrecadacao_testes (the tests'; created anew on every run; $ARRECADACAO_TESTES names another);
#  - MariaDB with the web portal's database arrecadacao_web (src/Database/ArrecadacaoWeb.sql);
#  - the stand-in itself on 127.0.0.1:1433, in the background (log: stubs/SqlServer/bin/stand-in.log).
set -e
cd "$(dirname "$0")/.."
root=$(pwd)
port=${SQLSERVER_PORT:-1433}
standin=stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll
as_pg() { if [ "$(id -un)" = postgres ]; then "$@"; else su postgres -c "$(printf '%q ' "$@")"; fi; }
psql_q() { as_pg psql -v ON_ERROR_STOP=1 -qtAc "$1"; }

# PostgreSQL
cluster=$(pg_lsclusters -h | head -1)
[ -n "$cluster" ] || { echo "no PostgreSQL cluster (apt-get install postgresql postgresql-contrib)"; exit 1; }
set -- $cluster
[ "$4" = online ] || pg_ctlcluster "$1" "$2" start
for i in $(seq 30); do as_pg pg_isready -q && break; sleep 1; done
[ "$(psql_q "SELECT 1 FROM pg_roles WHERE rolname = 'arrecadacao'")" = 1 ] ||
  psql_q "CREATE ROLE arrecadacao LOGIN SUPERUSER PASSWORD 'arrecadacao'"

# MariaDB, comparing table names and aliases without regard to case as the Windows MySQL the program
# targets does (lower_case_table_names=1, read when the server starts; .ci/run sets it before installing).
cnf=/etc/mysql/mariadb.conf.d/99-arrecadacao.cnf
[ -f $cnf ] || printf '[mysqld]\nlower_case_table_names = 1\n' > $cnf
if ! mysqladmin ping --silent >/dev/null 2>&1; then
  install -d -o mysql /run/mysqld
  (setsid mysqld_safe --user=mysql --pid-file=/run/mysqld/arrecadacao.pid >/dev/null 2>&1 &)
  for i in $(seq 30); do mysqladmin ping --silent >/dev/null 2>&1 && break; sleep 1; done
fi
[ "$(mysql -NBe 'SELECT @@lower_case_table_names')" = 1 ] ||
  echo "note: the running MariaDB was started before $cnf; it compares names by case until its next start"
if ! mysql -e "USE arrecadacao_web" 2>/dev/null; then
  mysql -e "CREATE DATABASE arrecadacao_web; CREATE USER IF NOT EXISTS 'arrecadacao'@'localhost' IDENTIFIED BY 'arrecadacao'; GRANT ALL ON arrecadacao_web.* TO 'arrecadacao'@'localhost'"
  [ -f src/Database/ArrecadacaoWeb.sql ] && mysql arrecadacao_web < src/Database/ArrecadacaoWeb.sql
fi

# The stand-in: built, and the catalogs given the compat script and their schema through it.
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q >/dev/null
script() { # catalog, schema file
  local f=$2; [ -f "$f" ] || f=/dev/null
  dotnet "$standin" --script "$1" "$f"
}
# UTF-8, ordered as Portuguese text is (accents beside their letters), as SQL Server's Latin1 collation does.
createdb_() { as_pg createdb -O arrecadacao -E UTF8 -T template0 --locale=C.UTF-8 --locale-provider=icu --icu-locale=pt-BR "$1"; }
newdb() { as_pg dropdb --if-exists --force "$1" 2>/dev/null; createdb_ "$1"; }
for db in arrecadacao bwarrecadacao_pdf; do
  [ "$(psql_q "SELECT 1 FROM pg_database WHERE datname = '$db'")" = 1 ] || createdb_ $db
done
script arrecadacao src/Database/Arrecadacao.sql    # adds the tables the catalog lacks, keeps its data
script bwarrecadacao_pdf src/Database/ArrecadacaoPdf.sql
testes=${ARRECADACAO_TESTES:-arrecadacao_testes}
newdb "$testes" && script "$testes" src/Database/Arrecadacao.sql

pidfile=stubs/SqlServer/bin/stand-in.pid
if [ -f $pidfile ] && kill -0 "$(cat $pidfile)" 2>/dev/null; then
  kill "$(cat $pidfile)"
  for i in $(seq 50); do kill -0 "$(cat $pidfile)" 2>/dev/null || break; sleep 0.1; done
fi
nohup dotnet "$standin" "$port" > stubs/SqlServer/bin/stand-in.log 2>&1 &
echo $! > $pidfile
for i in $(seq 60); do (echo > /dev/tcp/127.0.0.1/$port) 2>/dev/null && exit 0; sleep 0.5; done
echo "the SQL Server stand-in did not start: see stubs/SqlServer/bin/stand-in.log"; exit 1
