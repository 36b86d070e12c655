#!/usr/bin/env bash
# Starts what the program needs on this machine and returns once all of it listens:
# PostgreSQL with the program's database (db/schema.sql), the SQL Server stand-in (stubs/SqlServer)
# on 127.0.0.1:1433, an SMTP server (aiosmtpd) on 127.0.0.1:25 keeping each mail in
# /var/tmp/feedback/mail, and an FTP server (pyftpdlib) on 127.0.0.1:21 serving /var/tmp/feedback/ftp.
# The host names that the program writes into its mail and FTP addresses point at 127.0.0.1
# through /etc/hosts. Run as root; a server already listening is left as it is.
set -eu
cd "$(dirname "$0")/.."
run=/var/tmp/feedback
mkdir -p "$run/mail/tmp" "$run/mail/new" "$run/mail/cur" "$run/ftp/Uploads/ScanImages"
listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
wait_for() { for _ in $(seq 120); do listening "$1" && return 0; sleep 0.5; done; echo "port $1 does not answer" >&2; exit 1; }

for host in SMTP.sendgrid.net ftp.scans.example; do
  grep -q " $host\$" /etc/hosts || echo "127.0.0.1 $host" >> /etc/hosts
done

listening 5432 || pg_ctlcluster 15 main start
wait_for 5432
su postgres -c "psql -qtc \"select 1 from pg_roles where rolname='feedback'\"" | grep -q 1 ||
  su postgres -c "psql -qc \"create role feedback login password 'feedback'\""
su postgres -c "psql -qtc \"select 1 from pg_database where datname='feedback'\"" | grep -q 1 ||
  su postgres -c "createdb -O feedback feedback"
PGPASSWORD=feedback PGOPTIONS='-c client_min_messages=warning' \
  psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U feedback -d feedback -f db/schema.sql

if ! listening 1433; then
  dotnet build stubs/SqlServer -c Release -v q -nologo >"$run/sqlserver-build.log"
  nohup dotnet stubs/SqlServer/bin/Release/net10.0/SqlServer.dll >"$run/sqlserver.log" 2>&1 &
fi
listening 25 || nohup /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:25 -c aiosmtpd.handlers.Mailbox "$run/mail" >"$run/smtp.log" 2>&1 &
listening 21 || nohup /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 21 -w -d "$run/ftp" -u '<ftp-user>' -P '<ftp-password>' >"$run/ftp.log" 2>&1 &
wait_for 1433
wait_for 25
wait_for 21
