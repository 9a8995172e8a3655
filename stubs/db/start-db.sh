#!/bin/sh
# Database stand-in for the Sage50CA source plug-in (004): the source product's embedded MySQL is
# replaced by MariaDB reached through the plug-in's unchanged ODBC code. Installs nothing (needs the
# Debian packages mariadb-server, unixodbc and odbc-mariadb).
#
# For each sample company in stubs/db/companies (company file <name>.SAI and data folder <name>.SAJ) it
# starts a MariaDB server on 127.0.0.1 in a private data folder under $SIMPLY_DB_DIR (default
# /tmp/simply-db), loads schema.sql and the company's data into the database "simply" (afresh on every
# run) and creates the company's logins; it registers the ODBC driver names the plug-in asks for
# (odbcinst.ini, needs root) and writes the settings of the connection-manager stand-in
# (stubs/Simply.ConnectionManagerService): the host and the port serving each company.
#
#   Sample Company  port $SIMPLY_DB_PORT (default 3307)  login sysadmin / Sample50 (clerk / Clerk50: no full access)
#   Cash Company    the next port                        login sysadmin / Sample50 (cash basis, USD, no employees)
#
# Usage: start-db.sh [stop]
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
DIR="${SIMPLY_DB_DIR:-/tmp/simply-db}"
PORT="${SIMPLY_DB_PORT:-3307}"
COMPANIES="Sample Company:sample-company.sql
Cash Company:cash-company.sql"

if [ "$1" = "stop" ]; then
	for pidfile in "$DIR"/*/mariadbd.pid; do
		[ -f "$pidfile" ] && kill "$(cat "$pidfile")" 2>/dev/null || true
	done
	exit 0
fi

if ! odbcinst -q -d -n "MySQL ODBC 5.2a Driver" >/dev/null 2>&1 || ! odbcinst -q -d -n "MySQL ODBC 3.51 Driver" >/dev/null 2>&1; then
	odbcinst -i -d -f "$HERE/odbcinst.ini" >/dev/null || echo "start-db.sh: could not register the ODBC drivers (run as root)" >&2
fi

[ "$(id -u)" = 0 ] && AS_USER="--user=root" || AS_USER=""
mkdir -p "$DIR"
CONF="$DIR/connection-manager.conf.new"
echo "host=127.0.0.1" > "$CONF"

echo "$COMPANIES" | while IFS=: read -r NAME DATA; do
	RUN="$DIR/$PORT"
	SOCKET="$RUN/SimplyMySql$PORT"
	mkdir -p "$RUN"
	if ! { [ -f "$RUN/mariadbd.pid" ] && kill -0 "$(cat "$RUN/mariadbd.pid")" 2>/dev/null; }; then
		if [ ! -d "$RUN/data/mysql" ]; then
			mariadb-install-db --no-defaults --datadir="$RUN/data" $AS_USER \
				--auth-root-authentication-method=normal --skip-test-db >"$RUN/install.log" 2>&1
		fi
		mariadbd --no-defaults $AS_USER --datadir="$RUN/data" --bind-address=127.0.0.1 --port="$PORT" \
			--socket="$SOCKET" --pid-file="$RUN/mariadbd.pid" --log-error="$RUN/error.log" >/dev/null 2>&1 &
		i=0
		until mariadb-admin --no-defaults -uroot --socket="$SOCKET" ping >/dev/null 2>&1; do
			i=$((i + 1))
			if [ $i -gt 60 ]; then echo "start-db.sh: the server for $NAME did not start, see $RUN/error.log" >&2; exit 1; fi
			sleep 0.5
		done
	fi
	mariadb --no-defaults -uroot --socket="$SOCKET" -e "DROP DATABASE IF EXISTS simply; CREATE DATABASE simply CHARACTER SET utf8mb4;"
	cat "$HERE/schema.sql" "$HERE/$DATA" | mariadb --no-defaults -uroot --socket="$SOCKET" --default-character-set=utf8mb4 simply
	echo "$NAME=$PORT" >> "$CONF"
	echo "socket.$PORT=$SOCKET" >> "$CONF"
	echo "$NAME: 127.0.0.1 port $PORT"
	PORT=$((PORT + 1))
done
mv "$CONF" "$DIR/connection-manager.conf"
