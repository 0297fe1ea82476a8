#!/bin/bash
# Prepares a fresh Debian machine for CalneVex: Mono, Xvfb, MariaDB (and the web host's FastCGI
# server and nginx), starts MariaDB on 127.0.0.1 and creates the application's databases and user.
# Idempotent: quick when everything is there already.
set -e
export DEBIAN_FRONTEND=noninteractive
PKGS="mono-complete xvfb xauth fonts-dejavu-core fonts-wine mariadb-server mariadb-client mono-fastcgi-server4 nginx-light"
missing=""
for p in $PKGS; do
  dpkg-query -W -f='${Status}' "$p" 2>/dev/null | grep -q "install ok installed" || missing="$missing $p"
done
if [ -n "$missing" ]; then
  apt-get update -qq
  apt-get install -y -qq --no-install-recommends $missing >/dev/null
fi

# The designers' fonts: Tahoma is Wine's (fonts-wine keeps it outside fontconfig's folders), and
# Trebuchet MS, which no package serves, falls back to it (scripts/fonts.conf), not to the wider DejaVu Sans.
mkdir -p /usr/local/share/fonts
ln -sf /usr/share/wine/fonts/tahoma.ttf /usr/share/wine/fonts/tahomabd.ttf /usr/local/share/fonts/
if ! cmp -s "$(dirname "$0")/fonts.conf" /etc/fonts/conf.d/60-calnevex.conf; then
  cp "$(dirname "$0")/fonts.conf" /etc/fonts/conf.d/60-calnevex.conf
  fc-cache -f >/dev/null
fi

if ! mysqladmin ping --silent 2>/dev/null; then
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
  (mysqld_safe --bind-address=127.0.0.1 >/dev/null 2>&1 &)
  for i in $(seq 1 60); do mysqladmin ping --silent 2>/dev/null && break; sleep 1; done
fi

mysql -uroot <<'SQL'
CREATE DATABASE IF NOT EXISTS calnevex CHARACTER SET utf8mb4 COLLATE utf8mb4_unicode_ci;
CREATE DATABASE IF NOT EXISTS calnevex_test CHARACTER SET utf8mb4 COLLATE utf8mb4_unicode_ci;
CREATE USER IF NOT EXISTS 'calnevex'@'localhost' IDENTIFIED BY 'calnevex';
CREATE USER IF NOT EXISTS 'calnevex'@'127.0.0.1' IDENTIFIED BY 'calnevex';
GRANT ALL PRIVILEGES ON calnevex.* TO 'calnevex'@'localhost';
GRANT ALL PRIVILEGES ON calnevex.* TO 'calnevex'@'127.0.0.1';
GRANT ALL PRIVILEGES ON calnevex_test.* TO 'calnevex'@'localhost';
GRANT ALL PRIVILEGES ON calnevex_test.* TO 'calnevex'@'127.0.0.1';
FLUSH PRIVILEGES;
SQL
