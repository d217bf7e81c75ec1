#!/usr/bin/env bash
# Sourced by test.sh and start.sh: installs Debian's mariadb-server when missing, starts MariaDB on this
# machine when it is not running (no systemd: mysqld_safe on the Debian datadir), and creates the program's
# database and login from db/schema.sql and db/seed.sql when they are missing.
# Database, login and password are read from the "TorriTix" connection string of src/App.config.
mariadb_ready() {
  local cs key val
  cs=$(grep -oE 'name="TorriTix"[^>]*connectionString="[^"]*"' src/App.config | sed -E 's/.*connectionString="([^"]*)"/\1/')
  db=TorriTix; login=; password=
  local IFS=';'
  for kv in $cs; do
    key=$(echo "${kv%%=*}" | tr -d ' ' | tr 'A-Z' 'a-z'); val=${kv#*=}
    case "$key" in
      database) db=$val ;;
      user|userid|uid|username) login=$val ;;
      password|pwd) password=$val ;;
    esac
  done
  unset IFS
  [ -n "$login" ] || { echo "mariadb: no login in the TorriTix connection string of src/App.config"; return 1; }

  if ! command -v mariadbd >/dev/null; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-server >/dev/null || return 1
  fi
  if ! mariadb-admin ping --silent >/dev/null 2>&1; then
    local datadir=/var/lib/mysql
    mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
    if [ ! -d "$datadir/mysql" ]; then
      mariadb-install-db --user=mysql --datadir="$datadir" >/dev/null || return 1
    fi
    (setsid mysqld_safe --user=mysql --datadir="$datadir" >/dev/null 2>&1 &)
    for _ in $(seq 1 60); do
      mariadb-admin ping --silent >/dev/null 2>&1 && break
      sleep 1
    done
    mariadb-admin ping --silent >/dev/null 2>&1 || { echo "mariadb: the server did not start"; return 1; }
  fi

  # The server runs as root's unix-socket login here; names are quoted, the password is passed as a string.
  local q_pw=${password//\\/\\\\}; q_pw=${q_pw//\'/\\\'}
  if [ -z "$(mariadb -N -e "SHOW DATABASES LIKE '$db'")" ]; then
    mariadb -e "CREATE DATABASE \`$db\` CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci" || return 1
    mariadb "$db" < db/schema.sql || { mariadb -e "DROP DATABASE \`$db\`"; return 1; }
    mariadb "$db" < db/seed.sql || { mariadb -e "DROP DATABASE \`$db\`"; return 1; }
  fi
  mariadb -e "CREATE USER IF NOT EXISTS '$login'@'localhost' IDENTIFIED BY '$q_pw';
    ALTER USER '$login'@'localhost' IDENTIFIED BY '$q_pw';
    GRANT ALL PRIVILEGES ON \`$db\`.* TO '$login'@'localhost';" || return 1
}
