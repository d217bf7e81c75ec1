#!/usr/bin/env bash
# Sourced by test.sh and start.sh. mariadb_ready CONFIG [fresh]: installs Debian's mariadb-server when missing,
# starts MariaDB on this machine when it is not running (no systemd: mysqld_safe on the Debian datadir), and
# creates the database and login of the "TorriTix" connection string in CONFIG from db/schema.sql and
# db/seed.sql when the database is missing, or every time with "fresh".
mariadb_ready() {
  local config=$1 fresh=${2:-} cs kv key val db= login= password=
  cs=$(tr '\n' ' ' < "$config" | grep -oE 'name="TorriTix"[^>]*connectionString="[^"]*"' | sed -E 's/.*connectionString="([^"]*)"/\1/')
  local IFS=';'
  for kv in $cs; do
    key=$(echo "${kv%%=*}" | tr -d ' ' | tr 'A-Z' 'a-z'); val=${kv#*=}
    case "$key" in
      database|initialcatalog) db=$val ;;
      user|userid|uid|username) login=$val ;;
      password|pwd) password=$val ;;
    esac
  done
  unset IFS
  [ -n "$db" ] && [ -n "$login" ] || { echo "mariadb: no database or login in the TorriTix connection string of $config"; return 1; }

  if ! command -v mariadbd >/dev/null; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-server >/dev/null || return 1
  fi
  if ! mariadb-admin ping --silent >/dev/null 2>&1; then
    mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
    [ -d /var/lib/mysql/mysql ] || mariadb-install-db --user=mysql --datadir=/var/lib/mysql >/dev/null || return 1
    (setsid mysqld_safe --user=mysql --datadir=/var/lib/mysql >/dev/null 2>&1 &)
    for _ in $(seq 1 60); do
      mariadb-admin ping --silent >/dev/null 2>&1 && break
      sleep 1
    done
    mariadb-admin ping --silent >/dev/null 2>&1 || { echo "mariadb: the server did not start"; return 1; }
  fi

  # root signs in through the unix socket; the login's password goes in as a quoted string.
  local q=${password//\\/\\\\}; q=${q//\'/\\\'}
  mariadb -e "CREATE USER IF NOT EXISTS '$login'@'localhost' IDENTIFIED BY '$q';
    ALTER USER '$login'@'localhost' IDENTIFIED BY '$q';
    GRANT ALL PRIVILEGES ON \`$db\`.* TO '$login'@'localhost';" || return 1
  if [ ! -f db/schema.sql ]; then
    echo "mariadb: db/schema.sql is not there yet; database $db not created"
    return 0
  fi
  [ -n "$fresh" ] && { mariadb -e "DROP DATABASE IF EXISTS \`$db\`" || return 1; }
  if [ -z "$(mariadb -N -e "SHOW DATABASES LIKE '$db'")" ]; then
    mariadb -e "CREATE DATABASE \`$db\` CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci" || return 1
    { mariadb "$db" < db/schema.sql && { [ ! -f db/seed.sql ] || mariadb "$db" < db/seed.sql; }; } ||
      { echo "mariadb: db/schema.sql or db/seed.sql failed"; mariadb -e "DROP DATABASE \`$db\`"; return 1; }
  fi
}
