#!/bin/bash
# Stops the SQL Server stand-in that start.sh started; with --all MariaDB too.
if [ -f /tmp/sqlserver-standin.pid ]; then
  kill "$(cat /tmp/sqlserver-standin.pid)" 2>/dev/null || true
  rm -f /tmp/sqlserver-standin.pid
fi
[ "$1" = "--all" ] && service mariadb stop >/dev/null 2>&1 || true
