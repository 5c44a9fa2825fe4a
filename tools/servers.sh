#!/usr/bin/env bash
# Starts, as root and without systemd, what the uploader talks to on this machine: MariaDB on
# 127.0.0.1:3306 (database example_concerts, account DB_USER) and OpenSSH's sshd on
# 127.0.0.1:22 with password login for the sample uploader (ralsanex / concerts).
# Installs the Debian packages when they are missing; loads the schema and the sample once.
set -eu
cd "$(dirname "$0")/.."
LOGIN=ralsanex PASS=concerts

if ! command -v mariadbd >/dev/null || ! command -v sshd >/dev/null; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-server openssh-server >/dev/null
fi

if ! mysqladmin ping --silent 2>/dev/null; then
  [ -d /var/lib/mysql/mysql ] || mysql_install_db --user=mysql --datadir=/var/lib/mysql >/dev/null
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
  (setsid mariadbd --user=mysql --bind-address=127.0.0.1 --port=3306 >/tmp/mariadb.log 2>&1 &)
  for _ in $(seq 60); do mysqladmin ping --silent >/dev/null 2>&1 && break; sleep 1; done
fi
if ! mysql -e 'USE example_concerts' 2>/dev/null; then
  mysql -e "CREATE DATABASE example_concerts;
    CREATE USER IF NOT EXISTS 'DB_USER'@'localhost' IDENTIFIED BY 'DB_PASSWORD';
    CREATE USER IF NOT EXISTS 'DB_USER'@'127.0.0.1' IDENTIFIED BY 'DB_PASSWORD';
    GRANT ALL ON example_concerts.* TO 'DB_USER'@'localhost';
    GRANT ALL ON example_concerts.* TO 'DB_USER'@'127.0.0.1';"
  mysql example_concerts < db/schema.sql
  mysql example_concerts < db/sample.sql
fi

id "$LOGIN" >/dev/null 2>&1 || useradd -m -s /bin/bash "$LOGIN"
echo "$LOGIN:$PASS" | chpasswd
# The skeleton's dot-files would be offered as concert folders.
rm -f "/home/$LOGIN/.bashrc" "/home/$LOGIN/.bash_logout" "/home/$LOGIN/.profile"
for d in academy2009 ngs2010 bhajans; do install -d -o "$LOGIN" "/home/$LOGIN/$d"; done

if ! (exec 3<>/dev/tcp/127.0.0.1/22) 2>/dev/null; then
  mkdir -p /run/sshd && ssh-keygen -A >/dev/null
  cat > /etc/ssh/sshd_uploader <<CFG
Port 22
ListenAddress 127.0.0.1
PasswordAuthentication yes
KbdInteractiveAuthentication no
UsePAM yes
Subsystem sftp internal-sftp
CFG
  /usr/sbin/sshd -f /etc/ssh/sshd_uploader
fi
echo "servers up: MariaDB 127.0.0.1:3306, sshd 127.0.0.1:22 (login $LOGIN / $PASS)"
