#!/usr/bin/env bash
# Stand-in for SQL Server, which is not to be had here: MariaDB in sql_mode MSSQL on this machine,
# with a view sys.tables in place of SQL Server's catalog view, reached through ODBC
# (Driver={MariaDB Unicode}).
#   stubs/sqlserver.sh start        starts the server (as root) and makes the user ralvinia/ralvinia
#   stubs/sqlserver.sh create NAME  makes an empty database NAME for a product, with its _Version table
set -euo pipefail
case "${1:-}" in
start)
    if ! mysqladmin ping >/dev/null 2>&1; then
        mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
        (mysqld_safe --sql-mode=MSSQL >/tmp/mysqld.log 2>&1 &)
        for _ in $(seq 60); do mysqladmin ping >/dev/null 2>&1 && break; sleep 1; done
    fi
    mysql -e "SET GLOBAL sql_mode='MSSQL';
        CREATE OR REPLACE VIEW sys.tables AS
            SELECT TABLE_NAME AS name FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE();
        CREATE USER IF NOT EXISTS 'ralvinia'@'localhost' IDENTIFIED BY 'ralvinia';
        GRANT ALL ON *.* TO 'ralvinia'@'localhost';"
    ;;
create)
    mysql -e "DROP DATABASE IF EXISTS $2; CREATE DATABASE $2;
        CREATE TABLE $2._Version (ID INT AUTO_INCREMENT PRIMARY KEY, Major INT NOT NULL, Minor INT NOT NULL);"
    ;;
*)
    echo "usage: $0 start | create NAME" >&2
    exit 2
    ;;
esac
