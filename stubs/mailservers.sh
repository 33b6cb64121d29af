#!/usr/bin/env bash
# Local mail servers for trying and testing MeBanSp (not part of the program): dovecot-pop3d
# serves POP3 on 127.0.0.1:110 and opensmtpd takes SMTP on 127.0.0.1:25, delivering every
# address into the Maildir of its user name under MAIL_DIR, which POP3 serves.
# Mailbox: user taro, password taropass; report@localhost's Maildir is made too, empty until a
# first report. The program's settings name the server localhost.
set -e
MAIL_DIR=${MAIL_DIR:-/tmp/mebansp-mail}
pkgs=""
command -v dovecot >/dev/null || pkgs="$pkgs dovecot-pop3d"
command -v smtpd >/dev/null || pkgs="$pkgs opensmtpd"
if [ -n "$pkgs" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $pkgs >/dev/null
fi
while pkill -f "(dovecot -c|smtpd -f) $MAIL_DIR/"; do sleep 0.5; done
mkdir -p "$MAIL_DIR/run" "$MAIL_DIR"/{taro,report}/{cur,new,tmp}
chown mail:mail "$MAIL_DIR"
chown -R mail:mail "$MAIL_DIR/taro" "$MAIL_DIR/report"
echo 'taro:{PLAIN}taropass' > "$MAIL_DIR/passwd"
cat > "$MAIL_DIR/dovecot.conf" <<CONF
protocols = pop3
listen = 127.0.0.1
ssl = no
disable_plaintext_auth = no
first_valid_uid = 1
base_dir = $MAIL_DIR/run
log_path = $MAIL_DIR/dovecot.log
mail_location = maildir:$MAIL_DIR/%u
passdb {
  driver = passwd-file
  args = $MAIL_DIR/passwd
}
userdb {
  driver = static
  args = uid=mail gid=mail home=$MAIL_DIR/%u
}
CONF
cat > "$MAIL_DIR/smtpd.conf" <<CONF
table vusers { "@" = "mail" }
listen on 127.0.0.1
action "box" maildir "$MAIL_DIR/%{rcpt.user:lowercase}" virtual <vusers>
match from any for any action "box"
CONF
dovecot -c "$MAIL_DIR/dovecot.conf"
smtpd -f "$MAIL_DIR/smtpd.conf"
for i in $(seq 50); do
  (exec 3<>/dev/tcp/127.0.0.1/110 && exec 4<>/dev/tcp/127.0.0.1/25) 2>/dev/null && exit 0
  sleep 0.2
done
echo "mail servers did not start" >&2
exit 1
