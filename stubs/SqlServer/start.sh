#!/bin/bash
# Starts the SQL Server stand-in: MariaDB (Debian's mariadb-server) behind it, then the built
# SqlServer.exe under Mono, listening on 127.0.0.1:1433. Build it first:
#   dotnet build stubs/SqlServer/SqlServer.vbproj
# Connections with Integrated Security=True need a Windows identity on the client side: with the
# gss-ntlmssp package installed and NTLM_USER_FILE=<this folder>/ntlm-user in the environment of the
# program or test, Mono's SqlClient makes an NTLM token, and the stand-in accepts the login.
set -e
# MariaDB and the stand-in keep none of its caller's descriptors (such as a flock lock held while this script runs).
for fd in /proc/$$/fd/*; do fd=${fd##*/}; if [ "$fd" -gt 2 ] && [ "$fd" -lt 255 ]; then eval "exec $fd>&-"; fi; done
here="$(cd "$(dirname "$0")" && pwd)"
exe="$here/bin/Debug/net48/SqlServer.exe"
[ -f "$exe" ] || { echo "SqlServer.exe is not built: dotnet build $here/SqlServer.vbproj" >&2; exit 1; }

# SQL Server compares names without regard to case: MariaDB does so with lower_case_table_names=1.
cnf=/etc/mysql/mariadb.conf.d/60-sqlserver-standin.cnf
if ! grep -q max_connections "$cnf" 2>/dev/null; then
  printf '[mariadbd]\nlower_case_table_names=1\ncharacter-set-server=utf8mb4\ncollation-server=utf8mb4_general_ci\nbind-address=127.0.0.1\nmax_connections=1000\n' > "$cnf"
  if mariadb-admin ping >/dev/null 2>&1; then service mariadb restart >/dev/null 2>&1 || true; fi
fi
if ! mariadb-admin ping >/dev/null 2>&1; then
  service mariadb start >/dev/null 2>&1 || (mysqld_safe >/dev/null 2>&1 &)
  touch /tmp/sqlserver-standin.mariadb  # stop.sh stops the MariaDB that this script started
fi
i=0; until mariadb-admin ping >/dev/null 2>&1; do i=$((i+1)); [ $i -gt 60 ] && { echo "MariaDB did not start" >&2; exit 1; }; sleep 1; done

# The stand-in's own MariaDB account (see SQLSERVER_MARIADB in Program.vb).
mariadb -e "CREATE USER IF NOT EXISTS 'sqlstandin'@'localhost' IDENTIFIED BY 'sqlstandin';
CREATE USER IF NOT EXISTS 'sqlstandin'@'127.0.0.1' IDENTIFIED BY 'sqlstandin';
GRANT ALL PRIVILEGES ON *.* TO 'sqlstandin'@'localhost' WITH GRANT OPTION;
GRANT ALL PRIVILEGES ON *.* TO 'sqlstandin'@'127.0.0.1' WITH GRANT OPTION;"

if [ -f /tmp/sqlserver-standin.pid ] && kill -0 "$(cat /tmp/sqlserver-standin.pid)" 2>/dev/null; then
  echo "SQL Server stand-in already running"; exit 0
fi
nohup mono "$exe" > /tmp/sqlserver-standin.log 2>&1 &
echo $! > /tmp/sqlserver-standin.pid
i=0; until (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; do
  i=$((i+1)); [ $i -gt 60 ] && { echo "SQL Server stand-in did not answer, see /tmp/sqlserver-standin.log" >&2; exit 1; }; sleep 1
done
echo "SQL Server stand-in listening on 127.0.0.1:1433"
