#!/usr/bin/env bash
# Installs what is missing and starts, on 127.0.0.1 only, the servers the program talks to:
# MariaDB (23306, TLS), slapd (389), sshd/SFTP (222), the mail stand-in (587, STARTTLS) and
# a web server for http://empresa.example/ (80). Idempotent: what runs is left running.
#   tools/servers.sh           start what is not running
#   tools/servers.sh --reset   also load db/schema.sql and tools/sample.sql into a new database
set -euo pipefail
ROOT=$(cd "$(dirname "$0")/.." && pwd)
RUN=${WINDOWSAPP3_RUN:-/var/tmp/windowsapp3}
MAILDIR=$RUN/correo
mkdir -p "$RUN"

# --- packages -------------------------------------------------------------------------
need=()
for p in locales mono-complete xvfb xauth mariadb-server slapd ldap-utils openssh-server imagemagick poppler-utils openssl python3 xdg-utils fontconfig fonts-liberation; do
  dpkg -s "$p" >/dev/null 2>&1 || need+=("$p")
done
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi

# the program parses and formats numbers and dates the Spanish way (LANG=es_ES.UTF-8)
if ! locale -a 2>/dev/null | grep -qi '^es_ES.utf8$'; then
  sed -i 's/^# *es_ES.UTF-8 UTF-8/es_ES.UTF-8 UTF-8/' /etc/locale.gen
  grep -q '^es_ES.UTF-8 UTF-8' /etc/locale.gen || echo 'es_ES.UTF-8 UTF-8' >> /etc/locale.gen
  locale-gen >/dev/null
fi

# The forms' font, Microsoft Sans Serif, is drawn with the metric-compatible Liberation Sans, so
# Mono shows each form at its designed size (6 x 13 per AutoScaleDimensions).
if [ ! -f /etc/fonts/conf.d/20-microsoft-sans-serif.conf ]; then
  cat > /etc/fonts/conf.d/20-microsoft-sans-serif.conf <<'CONF'
<?xml version="1.0"?>
<!DOCTYPE fontconfig SYSTEM "fonts.dtd">
<fontconfig>
  <alias binding="same"><family>Microsoft Sans Serif</family><prefer><family>Liberation Sans</family></prefer></alias>
</fontconfig>
CONF
  fc-cache -f >/dev/null
fi

# Mono 6.8 hands a web address to xdg-open only in name: that step of Process.Start is compiled
# out, and it runs the address as a path on $PATH instead. So each carrier page the code opens
# gets a small program at that path, under $RUN/abrir (which start.sh and test.sh put on PATH),
# that hands the address to xdg-open as Windows hands it to the browser.
for url in $(grep -ho 'Process.Start("http[^"]*")' "$ROOT"/src/*.vb | sed 's/^Process.Start("//; s/")$//' | sort -u); do
  f="$RUN/abrir/${url/:\/\//:/}"
  mkdir -p "$(dirname "$f")"
  printf '#!/bin/sh\nexec xdg-open "%s"\n' "$url" > "$f"
  chmod +x "$f"
done

# --- host names of the code ----------------------------------------------------------
for h in mail.empresa.example empresa.example; do
  awk -v h="$h" '$1 == "127.0.0.1" { for (i = 2; i <= NF; i++) if ($i == h) f = 1 } END { exit !f }' /etc/hosts || echo "127.0.0.1 $h" >> /etc/hosts
done

# --- certificate (MariaDB, mail), trusted by Mono -------------------------------------
if [ ! -f "$RUN/cert.pem" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=mail.empresa.example" \
    -addext "subjectAltName=DNS:mail.empresa.example,DNS:localhost,IP:127.0.0.1" \
    -keyout "$RUN/key.pem" -out "$RUN/cert.pem" 2>/dev/null
  openssl pkcs12 -export -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1 -out "$RUN/cert.pfx" -inkey "$RUN/key.pem" -in "$RUN/cert.pem" -passout pass: 2>/dev/null
  chmod 644 "$RUN/key.pem"
fi
cert-sync --user "$RUN/cert.pem" >/dev/null 2>&1 || true

wait_port() { for _ in $(seq 1 60); do (exec 3<>/dev/tcp/127.0.0.1/$1) 2>/dev/null && return 0; sleep 0.5; done; echo "port $1 did not open" >&2; return 1; }
port_open() { (exec 3<>/dev/tcp/127.0.0.1/$1) 2>/dev/null; }

# --- MariaDB --------------------------------------------------------------------------
fresh=0
if ! port_open 23306; then
  if [ ! -d "$RUN/mysql/mysql" ]; then
    mkdir -p "$RUN/mysql"
    mariadb-install-db --user=root --datadir="$RUN/mysql" >/dev/null
    fresh=1
  fi
  (mariadbd --no-defaults --user=root --datadir="$RUN/mysql" --port=23306 --bind-address=127.0.0.1 \
     --socket="$RUN/mysql.sock" --pid-file="$RUN/mysql.pid" --sql-mode= \
     --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci \
     --ssl-cert="$RUN/cert.pem" --ssl-key="$RUN/key.pem" >"$RUN/mysql.log" 2>&1 &)
  wait_port 23306
fi
sql() { mariadb --no-defaults -S "$RUN/mysql.sock" -u root "$@"; }
if [ "$fresh" = 1 ] || [ "${1:-}" = "--reset" ] || ! sql -e "USE intranet" 2>/dev/null; then
  sql -e "DROP DATABASE IF EXISTS intranet"
  sql < "$ROOT/db/schema.sql"
  sql < "$ROOT/tools/sample.sql"
  for h in localhost 127.0.0.1; do
    sql -e "CREATE USER IF NOT EXISTS 'app_user'@'$h' IDENTIFIED BY '<password>'; GRANT ALL ON intranet.* TO 'app_user'@'$h';"
  done
fi

# --- OpenLDAP -------------------------------------------------------------------------
if ! port_open 389; then
  rm -rf "$RUN/ldap" && mkdir -p "$RUN/ldap/empresa" "$RUN/ldap/empresa-pt"
  cat > "$RUN/ldap/slapd.conf" <<CONF
include /etc/ldap/schema/core.schema
include /etc/ldap/schema/cosine.schema
include /etc/ldap/schema/nis.schema
include /etc/ldap/schema/inetorgperson.schema
pidfile $RUN/ldap/slapd.pid
modulepath /usr/lib/ldap
moduleload back_mdb
database mdb
suffix "dc=empresa,dc=example"
rootdn "cn=admin,dc=empresa,dc=example"
directory $RUN/ldap/empresa
database mdb
suffix "dc=empresa-pt,dc=example"
rootdn "cn=admin,dc=empresa-pt,dc=example"
directory $RUN/ldap/empresa-pt
CONF
  slapadd -f "$RUN/ldap/slapd.conf" -b dc=empresa,dc=example -l "$ROOT/tools/sample.ldif"
  printf 'dn: dc=empresa-pt,dc=example\nobjectClass: dcObject\nobjectClass: organization\ndc: empresa-pt\no: empresa-pt\n\ndn: ou=people,dc=empresa-pt,dc=example\nobjectClass: organizationalUnit\nou: people\n' \
    | slapadd -f "$RUN/ldap/slapd.conf" -b dc=empresa-pt,dc=example
  slapd -f "$RUN/ldap/slapd.conf" -h ldap://127.0.0.1:389/
  wait_port 389
fi

# --- OpenSSH / SFTP -------------------------------------------------------------------
for u in "usuario_sftp:<SFTP_PASSWORD>" "sftpuser:<SFTP_PASSWORD>"; do
  id "${u%%:*}" >/dev/null 2>&1 || useradd -m -s /bin/bash "${u%%:*}"
  echo "$u" | chpasswd
done
mkdir -p /var/www/html/portalSolvirel/uploads/portes /var/www/html/portalSolvirel/uploads/cursos
chmod -R 777 /var/www/html/portalSolvirel/uploads
if ! port_open 222; then
  [ -f "$RUN/ssh_host_ed25519_key" ] || ssh-keygen -q -t ed25519 -N "" -f "$RUN/ssh_host_ed25519_key"
  [ -f "$RUN/ssh_host_rsa_key" ] || ssh-keygen -q -t rsa -b 2048 -N "" -f "$RUN/ssh_host_rsa_key"
  cat > "$RUN/sshd_config" <<CONF
Port 222
ListenAddress 127.0.0.1
HostKey $RUN/ssh_host_ed25519_key
HostKey $RUN/ssh_host_rsa_key
PasswordAuthentication yes
KbdInteractiveAuthentication yes
UsePAM yes
StrictModes no
PidFile $RUN/sshd.pid
Subsystem sftp internal-sftp
CONF
  mkdir -p /run/sshd
  /usr/sbin/sshd -f "$RUN/sshd_config"
  wait_port 222
fi

# --- mail stand-in (stubs/Correo) -----------------------------------------------------
if ! port_open 587; then
  dotnet build -nologo -v q "$ROOT/stubs/Correo/Correo.vbproj" -o "$RUN/correo-bin" >/dev/null
  (mono "$RUN/correo-bin/Correo.exe" 587 "$RUN/cert.pfx" "$MAILDIR" >"$RUN/correo.log" 2>&1 &)
  wait_port 587
fi

# --- web server for http://empresa.example/ (the status-mail template) ----------------
mkdir -p "$RUN/web"
ln -sfn "$ROOT/tools/plantillas" "$RUN/web/plantillas"
if ! port_open 80; then
  (python3 -m http.server 80 --bind 127.0.0.1 --directory "$RUN/web" >"$RUN/web.log" 2>&1 &)
  wait_port 80
fi
echo "servers up; mails are saved in $MAILDIR"
