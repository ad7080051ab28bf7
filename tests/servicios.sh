#!/usr/bin/env bash
# Starts (start DIR) or stops (stop DIR) the servers the tests run against, with their state in DIR.
# start writes DIR/env with the variables the tests read.
#   SMTP: Debian's aiosmtpd on 127.0.0.1:25; what it receives lands in the Maildir DIR/smtp.
#   SMTP with STARTTLS: aiosmtpd on 127.0.0.2:25, which takes mail only after STARTTLS, with a
#         certificate made at start (DIR/smtp-tls.crt), and log-in socio@velvanor.com.ar / clave;
#         into the same Maildir.
#   POP3: Debian's dovecot on 127.0.0.1:11110 with a configuration of its own: user factura,
#         password clave123, Maildir DIR/pop3/factura/Maildir.
#   MariaDB: Debian's mariadb-server on 127.0.0.1:3307, data in DIR/mariadb, root without password.
#   SQL Server: the stand-in stubs/SqlServer (built with the solution) on 127.0.0.1:14330 over that
#         MariaDB, log-in sa / Clave.123.
set -euo pipefail
accion=$1
dir=$(cd "$2" && pwd)
raiz=$(cd "$(dirname "$0")/.." && pwd)

esperar() {
    for _ in $(seq 100); do
        (exec 3<>"/dev/tcp/${2:-127.0.0.1}/$1") 2>/dev/null && return 0
        sleep 0.2
    done
    echo "nothing listens on port $1" >&2
    return 1
}

case $accion in
start)
    chmod 755 "$dir"
    /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:25 -c aiosmtpd.handlers.Mailbox "$dir/smtp" > "$dir/smtp.log" 2>&1 &
    echo $! > "$dir/smtp.pid"
    openssl req -x509 -newkey rsa:2048 -nodes -days 7 -subj /CN=127.0.0.2 -addext subjectAltName=IP:127.0.0.2 \
        -keyout "$dir/smtp-tls.key" -out "$dir/smtp-tls.crt" > "$dir/smtp-tls.log" 2>&1
    # Mono's SmtpClient offers only TLS 1.0 for STARTTLS, which Debian's OpenSSL refuses by default.
    printf 'openssl_conf = c\n[c]\nssl_conf = s\n[s]\nsystem_default = d\n[d]\nMinProtocol = TLSv1\nCipherString = DEFAULT@SECLEVEL=0\n' > "$dir/smtp-tls.cnf"
    OPENSSL_CONF="$dir/smtp-tls.cnf" /usr/bin/python3 - "$dir" >> "$dir/smtp-tls.log" 2>&1 <<'PY' &
import ssl, sys, threading
from aiosmtpd.controller import Controller
from aiosmtpd.handlers import Mailbox
from aiosmtpd.smtp import AuthResult
contexto = ssl.create_default_context(ssl.Purpose.CLIENT_AUTH)
contexto.load_cert_chain(sys.argv[1] + "/smtp-tls.crt", sys.argv[1] + "/smtp-tls.key")
cuenta = lambda servidor, sesion, sobre, mecanismo, datos: AuthResult(success=(datos.login, datos.password) == (b"socio@velvanor.com.ar", b"clave"))
Controller(Mailbox(sys.argv[1] + "/smtp"), hostname="127.0.0.2", port=25, tls_context=contexto, require_starttls=True, authenticator=cuenta).start()
threading.Event().wait()
PY
    echo $! > "$dir/smtp-tls.pid"

    mkdir -p "$dir/pop3/run" "$dir/pop3/factura/Maildir/new" "$dir/pop3/factura/Maildir/cur" "$dir/pop3/factura/Maildir/tmp"
    chmod -R a+rwX "$dir/pop3/factura"
    echo 'factura:{PLAIN}clave123::::::' > "$dir/pop3/passwd"
    cat > "$dir/pop3/dovecot.conf" <<CONF
base_dir = $dir/pop3/run
state_dir = $dir/pop3/run
log_path = $dir/pop3/dovecot.log
protocols = pop3
listen = 127.0.0.1
ssl = no
disable_plaintext_auth = no
auth_mechanisms = plain
first_valid_uid = 8
mail_location = maildir:$dir/pop3/%u/Maildir
passdb {
  driver = passwd-file
  args = scheme=PLAIN $dir/pop3/passwd
}
userdb {
  driver = static
  args = uid=mail gid=mail home=$dir/pop3/%u
}
service pop3-login {
  inet_listener pop3 {
    port = 11110
  }
}
CONF
    dovecot -c "$dir/pop3/dovecot.conf"

    mkdir -p "$dir/mariadb"
    mariadb-install-db --no-defaults --datadir="$dir/mariadb/data" --auth-root-authentication-method=normal --user=root > "$dir/mariadb/install.log" 2>&1
    mariadbd --no-defaults --datadir="$dir/mariadb/data" --socket="$dir/mariadb/socket" --pid-file="$dir/mariadb/pid" --user=root \
        --port=3307 --bind-address=127.0.0.1 --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci > "$dir/mariadb/log" 2>&1 &
    esperar 3307
    dotnet "$raiz/stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll" 14330 sa Clave.123 "Server=127.0.0.1;Port=3307;User ID=root" > "$dir/sqlserver.log" 2>&1 &
    echo $! > "$dir/sqlserver.pid"

    esperar 25
    esperar 25 127.0.0.2
    esperar 11110
    esperar 14330
    echo "export SMTP_MAILDIR=$dir/smtp SMTP_CERTIFICADO=$dir/smtp-tls.crt POP3_PUERTO=11110 POP3_MAILDIR=$dir/pop3/factura/Maildir SQL_SERVIDOR=127.0.0.1,14330 SQL_USUARIO=sa SQL_CLAVE=Clave.123" > "$dir/env"
    ;;
stop)
    kill "$(cat "$dir/smtp.pid")" "$(cat "$dir/smtp-tls.pid")" "$(cat "$dir/sqlserver.pid")" 2>/dev/null || true
    dovecot -c "$dir/pop3/dovecot.conf" stop 2>/dev/null || true
    kill "$(cat "$dir/mariadb/pid")" 2>/dev/null || true
    ;;
esac
