#!/usr/bin/env bash
# bash tests/servers.sh start|stop
# Test mail servers on 127.0.0.1: SMTP (aiosmtpd, port $VBNETEMAIL_SMTP or 2525) stores every message it is sent into
# $VBNETEMAIL_MAIL/Maildir, and POP3 (dovecot, port $VBNETEMAIL_POP or 11110) serves that Maildir to user "tester",
# password "geheim". Starting again first stops what an earlier start left running.
DIR=${VBNETEMAIL_MAIL:-/tmp/vbnetemail-mail}
POP=${VBNETEMAIL_POP:-11110} SMTP=${VBNETEMAIL_SMTP:-2525}

poort_open() { (echo > /dev/tcp/127.0.0.1/$1) 2>/dev/null; }

stop() {
    [ -f "$DIR/dovecot.conf" ] && doveadm -c "$DIR/dovecot.conf" stop 2>/dev/null
    [ -f "$DIR/aiosmtpd.pid" ] && kill "$(cat "$DIR/aiosmtpd.pid")" 2>/dev/null
    rm -f "$DIR/aiosmtpd.pid"
    for i in $(seq 50); do poort_open $POP || poort_open $SMTP || return 0; sleep 0.2; done
    echo "servers.sh: port $POP or $SMTP is still in use" >&2; return 1
}

start() {
    stop || return 1
    mkdir -p "$DIR/run" "$DIR/Maildir/new" "$DIR/Maildir/cur" "$DIR/Maildir/tmp"
    echo 'tester:{PLAIN}geheim' > "$DIR/users"
    cat > "$DIR/dovecot.conf" <<EOF
base_dir = $DIR/run
log_path = $DIR/dovecot.log
protocols = pop3
listen = 127.0.0.1
ssl = no
disable_plaintext_auth = no
first_valid_uid = 1
mail_location = maildir:$DIR/Maildir
default_login_user = dovenull
default_internal_user = dovecot
default_internal_group = dovecot
passdb {
  driver = passwd-file
  args = scheme=PLAIN $DIR/users
}
userdb {
  driver = static
  args = uid=dovecot gid=dovecot home=$DIR
}
service pop3-login {
  inet_listener pop3 {
    address = 127.0.0.1
    port = $POP
  }
}
EOF
    # Dovecot reads and moves the mail as user dovecot, also the files that root writes.
    chown -R dovecot:dovecot "$DIR/Maildir" && chmod -R 0777 "$DIR/Maildir"
    dovecot -c "$DIR/dovecot.conf" || return 1
    (umask 000; exec /usr/bin/python3 -m aiosmtpd -n -c aiosmtpd.handlers.Mailbox "$DIR/Maildir" \
        -l 127.0.0.1:$SMTP > "$DIR/aiosmtpd.log" 2>&1 < /dev/null) &
    echo $! > "$DIR/aiosmtpd.pid"
    for i in $(seq 50); do poort_open $POP && poort_open $SMTP && return 0; sleep 0.2; done
    echo "servers.sh: the servers did not start; see $DIR/*.log" >&2; return 1
}

case "$1" in
    start) start ;;
    stop) stop ;;
    *) echo "usage: bash tests/servers.sh start|stop" >&2; exit 2 ;;
esac
