#!/bin/bash
# Stand-in setup, not part of MailNotify: readies the real mail server that the plugins talk to.
# Debian's Dovecot on 127.0.0.1, POP3 110, POP3 over SSL 995, IMAP 143, IMAP over SSL 993;
# user test, password test, three new messages in the inbox; a self-signed certificate for
# localhost that the machine and Mono trust. Run as root; safe to run again.
set -e
DIR=/var/lib/mailnotify-dovecot
export DEBIAN_FRONTEND=noninteractive
command -v dovecot >/dev/null && command -v cert-sync >/dev/null ||
    apt-get install -y --no-install-recommends dovecot-imapd dovecot-pop3d openssl ca-certificates ca-certificates-mono
mkdir -p $DIR

if [ ! -f $DIR/key.pem ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=localhost \
        -addext subjectAltName=DNS:localhost -keyout $DIR/key.pem -out $DIR/cert.pem 2>/dev/null
    cp $DIR/cert.pem /usr/local/share/ca-certificates/mailnotify-localhost.crt
    update-ca-certificates >/dev/null
    cert-sync --quiet /etc/ssl/certs/ca-certificates.crt
fi

echo 'test:{PLAIN}test' > $DIR/users
mkdir -p $DIR/home/test/Maildir/cur $DIR/home/test/Maildir/new $DIR/home/test/Maildir/tmp
rm -f $DIR/home/test/Maildir/cur/* $DIR/home/test/Maildir/new/* $DIR/home/test/Maildir/dovecot*
for n in 1 2 3; do
    printf 'From: sender@localhost\r\nTo: test@localhost\r\nSubject: Message %s\r\n\r\nHello %s.\r\n' $n $n \
        > $DIR/home/test/Maildir/new/100$n.M$n.localhost
done
chown -R mail:mail $DIR/home

cat > $DIR/dovecot.conf <<CONF
protocols = imap pop3
listen = 127.0.0.1
base_dir = /run/mailnotify-dovecot
log_path = $DIR/dovecot.log
ssl = yes
ssl_cert = <$DIR/cert.pem
ssl_key = <$DIR/key.pem
# Mono's own TLS speaks TLS 1.0 only.
ssl_min_protocol = TLSv1
ssl_cipher_list = DEFAULT:@SECLEVEL=0
disable_plaintext_auth = no
first_valid_uid = 8
mail_location = maildir:~/Maildir
passdb {
  driver = passwd-file
  args = $DIR/users
}
userdb {
  driver = static
  args = uid=mail gid=mail home=$DIR/home/%u
}
service imap-login {
  inet_listener imap {
    port = 143
  }
  inet_listener imaps {
    port = 993
    ssl = yes
  }
}
service pop3-login {
  inet_listener pop3 {
    port = 110
  }
  inet_listener pop3s {
    port = 995
    ssl = yes
  }
}
CONF

dovecot -c $DIR/dovecot.conf stop 2>/dev/null && sleep 1 || true
dovecot -c $DIR/dovecot.conf
