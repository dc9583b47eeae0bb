#!/bin/bash
# Starts, on this machine, what the program reaches over the network: the names it connects to
# (db.example, smtpout.secureserver.net, smtp.gmail.com) point at 127.0.0.1 through the hosts
# file, Debian's MariaDB stands in for the database server, and stubs/SmtpServer for the mail
# servers. Run as root; safe to run again.
set -e
stubs=$(cd "$(dirname "$0")" && pwd)
root=$(dirname "$stubs")

grep -q 'db.example' /etc/hosts || echo '127.0.0.1 db.example smtpout.secureserver.net smtp.gmail.com' >> /etc/hosts

# The database: app_db with user app_user, loaded from src/schema.sql on first use.
if ! mysqladmin ping >/dev/null 2>&1; then
    service mariadb start >/dev/null || service mysql start >/dev/null
fi
mysql -uroot -e "CREATE DATABASE IF NOT EXISTS app_db;
  CREATE USER IF NOT EXISTS 'app_user'@'localhost' IDENTIFIED BY 'app_db_local';
  CREATE USER IF NOT EXISTS 'app_user'@'127.0.0.1' IDENTIFIED BY 'app_db_local';
  GRANT ALL ON app_db.* TO 'app_user'@'localhost';
  GRANT ALL ON app_db.* TO 'app_user'@'127.0.0.1';"
if ! mysql -uroot app_db -e 'select 1 from albeliatb limit 1' >/dev/null 2>&1; then
    mysql -uroot app_db < "$root/src/schema.sql"
fi

# The mail servers: stubs/SmtpServer on ports 587 and 465, storing each message in stubs/mail-out.
sh "$stubs/make-cert.sh" >/dev/null
if ! (exec 3<>/dev/tcp/127.0.0.1/587) 2>/dev/null; then
    dotnet build -v q -nologo "$stubs/SmtpServer/SmtpServer.vbproj" >/dev/null
    nohup mono "$stubs/SmtpServer/bin/Debug/net48/SmtpServer.exe" "$stubs/mail-out" \
        "$stubs/SmtpServer/cert/smtp-stub.pfx" 587 465 >/tmp/smtp-stand-in.log 2>&1 &
    for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/587) 2>/dev/null && break; sleep 0.2; done
fi
