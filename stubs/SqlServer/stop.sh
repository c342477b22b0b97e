#!/bin/bash
# Stops the SQL Server stand-in that start.sh started, and MariaDB where start.sh started it too (or with --all).
if [ -f /tmp/sqlserver-standin.pid ]; then
  kill "$(cat /tmp/sqlserver-standin.pid)" 2>/dev/null || true
  rm -f /tmp/sqlserver-standin.pid
fi
if [ "$1" = "--all" ] || [ -f /tmp/sqlserver-standin.mariadb ]; then
  rm -f /tmp/sqlserver-standin.mariadb
  service mariadb stop >/dev/null 2>&1 || mariadb-admin shutdown >/dev/null 2>&1 || true
fi
