#!/bin/sh
# Local SMTP (OpenSMTPD, 127.0.0.1:2525) + POP3 (Dovecot, 127.0.0.1:2110), no TLS.
# usage: mailsrv.sh start DIR | stop DIR
# needs: apt-get install -y --no-install-recommends opensmtpd dovecot-pop3d
set -e; umask 022
cmd=$1; D=$(realpath -m "${2:?usage: $0 start|stop DIR}")
SMTP_PORT=${SMTP_PORT:-2525}; POP3_PORT=${POP3_PORT:-2110}

if [ "$cmd" = stop ]; then
  for f in smtpd dovecot; do
    p=$(cat "$D/$f.pid" 2>/dev/null) || continue
    kill "$p" 2>/dev/null || true
    for i in $(seq 100); do   # wait up to 10 s until gone (or a zombie)
      [ -e /proc/$p ] && [ "$(cut -d' ' -f3 /proc/$p/stat 2>/dev/null)" != Z ] || break; sleep 0.1
    done
    rm -f "$D/$f.pid"
  done
  exit 0
fi

mkdir -p "$D/mail" "$D/run"; chmod 755 "$D"   # every parent of DIR must be o+x (not /root, not a mktemp -d dir)
chown mail:mail "$D/mail"            # deliveries and POP3 both run as uid 'mail' (8)
rm -rf /var/spool/smtpd              # global queue: drop mail left over from earlier runs (smtpd recreates it)
# users: name password (POP3) and name uid:gid:home (SMTP recipients)
printf 'user1:{PLAIN}secret1\nuser2:{PLAIN}secret2\n' > "$D/passwd"
printf 'user1 8:8:%s/mail/user1\nuser2 8:8:%s/mail/user2\n' "$D" "$D" > "$D/userbase"

cat > "$D/smtpd.conf" <<EOF
table ub file:$D/userbase
listen on 127.0.0.1 port $SMTP_PORT hostname example.test
action "local" maildir "$D/mail/%{user.username}" userbase <ub>
match from any for domain "example.test" action "local"
EOF

cat > "$D/dovecot.conf" <<EOF
base_dir = $D/run
protocols = pop3
listen = 127.0.0.1
ssl = no
disable_plaintext_auth = no
auth_mechanisms = plain login
auth_failure_delay = 0
log_path = $D/dovecot.log
first_valid_uid = 8
mail_location = maildir:$D/mail/%n
passdb {
  driver = passwd-file
  args = scheme=PLAIN username_format=%n $D/passwd
}
userdb {
  driver = static
  args = uid=mail gid=mail home=$D/mail/%n
}
service pop3-login {
  inet_listener pop3 {
    port = $POP3_PORT
  }
}
EOF
/usr/sbin/dovecot -F -c "$D/dovecot.conf" </dev/null >>"$D/dovecot.log" 2>&1 &
echo $! > "$D/dovecot.pid"
/usr/sbin/smtpd -d -f "$D/smtpd.conf" </dev/null >>"$D/smtpd.log" 2>&1 &
echo $! > "$D/smtpd.pid"
# wait until both ports accept connections
for i in $(seq 50); do
  python3 -c "import socket as s;[s.create_connection(('127.0.0.1',p),1).close() for p in ($SMTP_PORT,$POP3_PORT)]" 2>/dev/null && exit 0
  sleep 0.1
done
echo "mail servers did not start; see $D/*.log" >&2; exit 1
