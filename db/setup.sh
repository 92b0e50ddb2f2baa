#!/usr/bin/env bash
# Prepares the MariaDB server on this machine for eVUPro and, where the databases are not there yet,
# creates them from db/schema.sql. Run as root.
set -e
cd "$(dirname "$0")"
cat > /etc/mysql/mariadb.conf.d/99-evupro.cnf <<'CNF'
[mysqld]
# the files name tables in more than one case (FileLock/filelock); schema.sql has views for each
lower_case_table_names = 0
# stored documents travel in one packet
max_allowed_packet = 256M
CNF
service mariadb restart >/dev/null
# DBTools connects as root over TCP with an empty password
mysql -uroot -e "ALTER USER 'root'@'localhost' IDENTIFIED VIA unix_socket OR mysql_native_password USING PASSWORD('')"
if ! mysql -uroot -e "USE corruser" 2>/dev/null; then
    mysql -uroot < schema.sql
fi
