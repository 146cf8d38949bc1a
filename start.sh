#!/bin/bash
# Builds the site and starts it on 127.0.0.1 with its database and the stand-ins, then prints the URL.
#   ./start.sh          start; the database is made and loaded with the sample the first time
#   ./start.sh fresh    start with the database, the mailbox and the FTP folder made anew
#   ./start.sh stop     stop what it started
# Ports: site 8080, FastCGI 9000, PostgreSQL 5432, mail 2525, FTP 2121. Logs and data in run/.
set -e
cd "$(dirname "$0")"
top=$PWD
run=$top/run
export MONO_IOMAP=all

stop() {
    [ -f "$run/nginx.pid" ] && nginx -c "$run/nginx.conf" -s stop 2>/dev/null || true
    for pidfile in "$run"/*.pid; do
        [ -f "$pidfile" ] && kill "$(cat "$pidfile")" 2>/dev/null || true
        rm -f "$pidfile"
    done
}

stop
[ "$1" = stop ] && exit 0
mkdir -p "$run"

dotnet build src/App.vbproj -nologo -v q
dotnet build stubs/login/Stubs.vbproj -nologo -v q
dotnet build stubs/ftp/FtpServer.vbproj -nologo -v q
mkdir -p src/Documents/Temp src/App_Data

# PostgreSQL: Debian's cluster, a role and a database for the site.
cluster=$(pg_lsclusters -h | awk 'NR==1 {print $1" "$2}')
pg_ctlcluster $cluster start >/dev/null 2>&1 || true
as_postgres() { runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 "$@"; }
as_postgres -c "DO \$\$BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'insurance') THEN CREATE ROLE insurance LOGIN PASSWORD 'insurance'; END IF; END\$\$"
if [ "$1" = fresh ]; then
    as_postgres -c "DROP DATABASE IF EXISTS insurance"
    rm -rf "$run/mail" "$run/ftp"
fi
if [ -z "$(as_postgres -tAc "SELECT 1 FROM pg_database WHERE datname = 'insurance'")" ]; then
    as_postgres -c "CREATE DATABASE insurance OWNER insurance"
    PGPASSWORD=insurance psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U insurance -d insurance -f src/App_Data/schema.sql -f stubs/sample.sql
fi

# The FTP stand-in's folder, with the sample request's claim form.
mkdir -p "$run/ftp/PatientDocs/P1001/PreApprovalRequest"
cp -n stubs/ClaimForm.pdf "$run/ftp/PatientDocs/P1001/PreApprovalRequest/" 2>/dev/null || true

/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox "$run/mail" > "$run/mail.log" 2>&1 &
echo $! > "$run/mail.pid"
mono stubs/ftp/bin/FtpServer.exe 2121 "$run/ftp" hospitalftp ftp-secret > "$run/ftp.log" 2>&1 &
echo $! > "$run/ftp.pid"
fastcgi-mono-server4 /applications=/:"$top/src" /socket=tcp:127.0.0.1:9000 > "$run/fastcgi.log" 2>&1 &
echo $! > "$run/fastcgi.pid"

cat > "$run/nginx.conf" <<CONF
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    include /etc/nginx/mime.types;
    access_log off;
    client_max_body_size 20m;
    server {
        listen 127.0.0.1:8080;
        root $top/src;
        location /files/ { alias $run/ftp/; }
        location ~ ^/(App_Data|obj)/ { return 404; }
        location / {
            fastcgi_pass 127.0.0.1:9000;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
nginx -c "$run/nginx.conf"

url="http://127.0.0.1:8080/Insurance/SendRequestToCompany.aspx?ReqNo=1&Pt_No=P1001&Status=N&IpNo=IP2001&DoCode=D01&AdmitDate=10/12/2026"
for i in $(seq 60); do
    curl -sf -o /dev/null "$url" && break
    sleep 1
done
echo "Open $url"
