#!/usr/bin/env bash
# Brings up on this machine what the program's jobs need, each step only where it is missing, then
# starts the program with its argument:
#   bash stubs/start.sh [send|rem|other]    build, then start the program
#   bash stubs/start.sh --run COMMAND...    the same, with COMMAND in the program's place (the tests)
# PostgreSQL database dorronor and the till's SQLite database, from src/sql; the settings under
# prendario/keys; stand-ins: smtp4dev for Gmail's SMTP server (smtp.gmail.com reaches 127.0.0.1
# for the started process tree only), a cups-pdf queue for the ticket printer, Xvfb where there is
# no display. State and logs go under $PRENDARIO_DATA (default ~/prendario).
set -euo pipefail
top=$(cd "$(dirname "$0")/.." && pwd)
data=${PRENDARIO_DATA:-$HOME/prendario}
user=$(id -un | tr '[:lower:]' '[:upper:]')
mail_user=reportes@prendario.test mail_password=prendario db_password='<db-password>'
mkdir -p "$data/smtp" "$data/caja/$user" "$data/fotos"

# poppler-utils gives the tests pdftotext.
packages="mono-complete libgdiplus xvfb postgresql sqlite3 cups printer-driver-cups-pdf fonts-dejavu-core openssl util-linux poppler-utils"
missing=$(for p in $packages; do dpkg -s "$p" >/dev/null 2>&1 || echo "$p"; done)
if [ -n "$missing" ]; then
  apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q $missing >"$data/apt.log"
fi

# PostgreSQL: the user that Module1.driver names with the password of setting dbPassword, the
# database and its schema.
[ -n "$(pg_lsclusters -h)" ] || pg_createcluster "$(ls /usr/lib/postgresql | sort -V | tail -1)" main
read -r pg_version pg_cluster _ pg_status _ < <(pg_lsclusters -h | head -1)
if [ "$pg_status" != online ]; then
  # A socket lock that a postmaster left when the machine stopped names a PID that another process may
  # hold now, and PostgreSQL would not start: a lock whose PID is no postmaster goes.
  for lock in /var/run/postgresql/.s.PGSQL.*.lock; do
    [ "$(ps -o comm= -p "$(head -1 "$lock" 2>/dev/null)" 2>/dev/null)" = postgres ] || rm -f "$lock"
  done
  pg_ctlcluster "$pg_version" "$pg_cluster" start
fi
psql_as_postgres() { su postgres -c "PGOPTIONS=--client-min-messages=warning psql -qtAX $*"; }
psql_as_postgres "-c \"ALTER USER postgres PASSWORD '$db_password'\""
[ "$(psql_as_postgres "-c \"SELECT 1 FROM pg_database WHERE datname = 'dorronor'\"")" = 1 ] || su postgres -c "createdb dorronor"
psql_as_postgres "-d dorronor" <"$top/src/sql/dorronor.sql"

# The till's database of this user.
sqlite3 "$data/caja/$user/caja.s3db" <"$top/src/sql/caja.sql"

# The settings, where Mono's Visual Basic runtime keeps GetSetting("prendario", "keys", ...): each
# one that is absent is added.
keys="$HOME/.mono/registry/CurrentUser/software/vb and vba program settings/prendario/keys"
mkdir -p "$keys"
[ -f "$keys/values.xml" ] || echo "<values>" >"$keys/values.xml"
sed "s|</values>||" "$keys/values.xml" >"$keys/values.new"
xml_password=${db_password//</"&lt;"} && xml_password=${xml_password//>/"&gt;"}
for pair in server=localhost "home=$data/caja" "saveImage=$data/fotos" "user=$user" ticket=TICKET \
  "mailUser=$mail_user" emailFranq=franquicia@prendario.test EmailInfo=info@prendario.test sucursal=CENTRO \
  "dbPassword=$xml_password"; do
  grep -q "name=\"${pair%%=*}\"" "$keys/values.new" || echo "<value name=\"${pair%%=*}\" type=\"string\">${pair#*=}</value>" >>"$keys/values.new"
done
echo "</values>" >>"$keys/values.new"
mv "$keys/values.new" "$keys/values.xml"

# Gmail's SMTP server: smtp4dev with STARTTLS on 127.0.0.1:587, one account, and a certificate for
# smtp.gmail.com that Mono trusts. Mono's TLS client offers only old signature algorithms, which
# OpenSSL accepts at security level 0.
smtp=$data/smtp
if [ ! -f "$smtp/cert.pem" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -keyout "$smtp/key.pem" -out "$smtp/cert.pem" -days 3650 \
    -subj /CN=smtp.gmail.com -addext subjectAltName=DNS:smtp.gmail.com 2>/dev/null
  # Mono's TLS trusts one certificate a subject: an older one for smtp.gmail.com goes.
  rm -f "$HOME/.config/.mono/new-certs/Trust/$(openssl x509 -noout -subject_hash -in "$smtp/cert.pem").0"
  cert-sync --user "$smtp/cert.pem" >/dev/null
fi
[ -x "$smtp/tools/smtp4dev" ] || dotnet tool install Rnwood.Smtp4dev --version 3.15.0 --tool-path "$smtp/tools" >/dev/null
if ! (exec 3<>/dev/tcp/127.0.0.1/587) 2>/dev/null; then
  printf '%s\n' "openssl_conf = openssl_init" "[openssl_init]" "ssl_conf = ssl_sect" "[ssl_sect]" \
    "system_default = system_default_sect" "[system_default_sect]" "CipherString = DEFAULT@SECLEVEL=0" >"$smtp/openssl.cnf"
  OPENSSL_CONF="$smtp/openssl.cnf" setsid "$smtp/tools/smtp4dev" --smtpport=587 --tlsmode=StartTls \
    --tlscertificate="$smtp/cert.pem" --tlscertificateprivatekey="$smtp/key.pem" \
    --user="$mail_user=$mail_password" --authenticationrequired --smtpallowanycredentials- --allowremoteconnections- --db= \
    --urls=http://127.0.0.1:5080 --imapport=0 --pop3port=0 --nousersettings >"$smtp/smtp4dev.log" 2>&1 </dev/null &
  for _ in $(seq 60); do (exec 3<>/dev/tcp/127.0.0.1/587) 2>/dev/null && break; sleep 1; done
fi
grep -q smtp.gmail.com "$smtp/hosts" 2>/dev/null || { cat /etc/hosts; echo "127.0.0.1 smtp.gmail.com"; } >"$smtp/hosts"

# The ticket printer: a CUPS queue that writes each print as a PDF into ~/PDF, named by its job.
[ -f /etc/cups/cups-pdf-TICKET.conf ] || printf '%s\n' 'Out ${HOME}/PDF' 'Label 1' >/etc/cups/cups-pdf-TICKET.conf
pgrep -x cupsd >/dev/null || cupsd
for _ in $(seq 30); do lpstat -r >/dev/null 2>&1 && break; sleep 1; done
lpstat -p TICKET >/dev/null 2>&1 ||
  lpadmin -p TICKET -v cups-pdf:/TICKET -P /usr/share/ppd/cups-pdf/CUPS-PDF_noopt.ppd -E 2>/dev/null

# A display.
if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:77
  # Started with -displayfd, Xvfb writes no lock file: a running one is found by its command line. A
  # socket left by an Xvfb that was killed is not a display: Xvfb replaces it.
  if ! pgrep -f '^Xvfb :77 ' >/dev/null; then
    : >"$data/xvfb.ready"
    setsid Xvfb :77 -screen 0 1280x800x24 -displayfd 3 3>"$data/xvfb.ready" >"$data/xvfb.log" 2>&1 </dev/null &
    for _ in $(seq 30); do [ -s "$data/xvfb.ready" ] && break; sleep 1; done
  fi
fi

if [ "${1:-}" = --run ]; then
  shift
else
  dotnet build "$top/src" -c Release -v q -nologo >"$data/build.log" || { cat "$data/build.log"; exit 1; }
  set -- mono "$top/src/bin/Release/net48/prendarioreportes.exe" "$@"
fi
exec unshare -m sh -c 'mount --bind "$0" /etc/hosts && exec "$@"' "$smtp/hosts" "$@"
