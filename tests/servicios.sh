#!/usr/bin/env bash
# Starts (start DIR) or stops (stop DIR) the servers the tests run against, with their state in DIR.
# start writes DIR/env with the variables the tests read.
#   SMTP: Debian's aiosmtpd on 127.0.0.1:25; what it receives lands in the Maildir DIR/smtp.
#   POP3: Debian's dovecot on 127.0.0.1:11110 with a configuration of its own: user factura,
#         password clave123, Maildir DIR/pop3/factura/Maildir.
set -euo pipefail
accion=$1
dir=$(cd "$2" && pwd)

esperar() {
    for _ in $(seq 100); do
        (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return 0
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

    esperar 25
    esperar 11110
    echo "export SMTP_MAILDIR=$dir/smtp POP3_PUERTO=11110 POP3_MAILDIR=$dir/pop3/factura/Maildir" > "$dir/env"
    ;;
stop)
    kill "$(cat "$dir/smtp.pid")" 2>/dev/null || true
    dovecot -c "$dir/pop3/dovecot.conf" stop 2>/dev/null || true
    ;;
esac
