#!/usr/bin/env bash
# Local mail servers for the tests and for trying the program, on 127.0.0.1 only:
#   POP3  127.0.0.1:1110 (plain) and 127.0.0.1:1995 (pop3s)  dovecot-pop3d
#   SMTP  127.0.0.1:2525                                       python3-aiosmtpd
# One account: user "test", password "pass". SMTP stores every mail it takes into the Maildir
# that dovecot serves for that user, so a sent mail can be received back.
# The pop3s certificate is self-signed for "localhost" and made trusted for Mono with
# `cert-sync --user` (for the HOME that runs this script), so accounts using pop3s must name
# the server "localhost".
#
#   tests/mailservers.sh start [folder]   start both (stops an earlier start in the same folder)
#   tests/mailservers.sh stop  [folder]   stop both
# folder: scratch folder for config, certificate, logs and the Maildir
# (default /tmp/puffmailer-mail); the Maildir is <folder>/Maildir.
# Needs root (dovecot starts as root; the servers store mail as the user "mail").
set -euo pipefail

cmd=${1:-}
dir=${2:-/tmp/puffmailer-mail}
POP3_PORT=1110
POP3S_PORT=1995
SMTP_PORT=2525

wait_port() { # port up|down
    for _ in $(seq 100); do
        if (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; then
            [ "$2" = up ] && return 0
        else
            [ "$2" = down ] && return 0
        fi
        sleep 0.1
    done
    echo "mailservers: port $1 is not $2" >&2
    return 1
}

stop() {
    if [ -f "$dir/smtpd.pid" ]; then
        kill "$(cat "$dir/smtpd.pid")" 2>/dev/null || true
        rm -f "$dir/smtpd.pid"
    fi
    if [ -f "$dir/run/master.pid" ]; then
        dovecot -c "$dir/dovecot.conf" stop 2>/dev/null || true
    fi
    wait_port $SMTP_PORT down
    wait_port $POP3_PORT down
    wait_port $POP3S_PORT down
}

start() {
    mkdir -p "$dir"
    dir=$(cd "$dir" && pwd)
    stop
    mkdir -p "$dir/run" "$dir/state" "$dir/home" "$dir/Maildir/new" "$dir/Maildir/cur" "$dir/Maildir/tmp"
    chown -R mail:mail "$dir/home" "$dir/Maildir"
    chmod 755 "$dir"

    if [ ! -f "$dir/cert.pem" ]; then
        openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=localhost" \
            -addext "subjectAltName=DNS:localhost" \
            -keyout "$dir/key.pem" -out "$dir/cert.pem" 2>/dev/null
    fi
    cert-sync --user "$dir/cert.pem" >/dev/null

    echo 'test:{PLAIN}pass' > "$dir/passwd"

    cat > "$dir/dovecot.conf" <<EOF
base_dir = $dir/run
state_dir = $dir/state
log_path = $dir/dovecot.log
protocols = pop3
listen = 127.0.0.1
ssl = yes
ssl_cert = <$dir/cert.pem
ssl_key = <$dir/key.pem
disable_plaintext_auth = no
auth_mechanisms = plain
first_valid_uid = 1
mail_location = maildir:$dir/Maildir
passdb {
  driver = passwd-file
  args = $dir/passwd
}
userdb {
  driver = static
  args = uid=mail gid=mail home=$dir/home
}
service pop3-login {
  inet_listener pop3 {
    port = $POP3_PORT
  }
  inet_listener pop3s {
    port = $POP3S_PORT
    ssl = yes
  }
}
EOF
    # The daemons get no stdio of this script, so a caller reading its output is not held open.
    dovecot -c "$dir/dovecot.conf" </dev/null >"$dir/start.log" 2>&1 || { cat "$dir/start.log" >&2; exit 1; }

    setsid setpriv --reuid=mail --regid=mail --clear-groups \
        /usr/bin/python3 -m aiosmtpd -n -l "127.0.0.1:$SMTP_PORT" \
        -c aiosmtpd.handlers.Mailbox "$dir/Maildir" \
        >"$dir/smtpd.log" 2>&1 </dev/null &
    echo $! > "$dir/smtpd.pid"

    wait_port $POP3_PORT up
    wait_port $POP3S_PORT up
    wait_port $SMTP_PORT up
    echo "mailservers: POP3 127.0.0.1:$POP3_PORT, POP3S localhost:$POP3S_PORT, SMTP 127.0.0.1:$SMTP_PORT, user test / pass, Maildir $dir/Maildir"
}

case "$cmd" in
    start) start ;;
    stop) stop ;;
    *) echo "usage: $0 start|stop [folder]" >&2; exit 2 ;;
esac
