#!/bin/sh
# Stand-in per le prove, da root: il sito dell'Agenzia delle Entrate e Notepad (stubs/NOTEPAD.EXE).
# Uso: stubs/avvia.sh CARTELLA  (serve i file di CARTELLA in HTTPS su 127.0.0.1:443 come www.agenziaentrate.gov.it)
set -e
h=www.agenziaentrate.gov.it
s=$(cd "$(dirname "$0")" && pwd)
grep -q " $h\$" /etc/hosts || echo "127.0.0.1 $h" >> /etc/hosts
ln -sf "$s/NOTEPAD.EXE" /NOTEPAD.EXE
c=/usr/local/share/ca-certificates/$h.crt
k=/etc/ssl/private/$h.key
if [ ! -f $k ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=$h -addext subjectAltName=DNS:$h -keyout $k -out $c 2>/dev/null
  update-ca-certificates >/dev/null 2>&1 && cert-sync --quiet /etc/ssl/certs/ca-certificates.crt
fi
pkill -f "s_server -WWW" || true
cd "$1" && setsid openssl s_server -WWW -accept 127.0.0.1:443 -cert $c -key $k >/dev/null 2>&1 </dev/null &
