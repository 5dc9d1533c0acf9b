#!/bin/sh
# Stand-in della stampante: il programma stampa i moduli (Panel44, PrintDocument1/2) attraverso
# CUPS, come fa Mono su Linux; qui non c'e' una stampante vera, quindi si usa una coda CUPS "PDF"
# (Debian: cups e printer-driver-cups-pdf) che scrive ogni stampa in un file PDF nella cartella
# ~/PDF dell'utente che stampa. La coda e' la stampante predefinita, quella che PrintDocument usa.
# Installa i pacchetti se mancano, avvia cupsd se non e' avviato, crea la coda se manca.
# Si puo' rilanciare: cio' che c'e' gia' resta com'e'. Richiede root.
set -e
if ! [ -x /usr/sbin/cupsd ] || ! [ -e /usr/lib/cups/backend/cups-pdf ]; then
  export DEBIAN_FRONTEND=noninteractive
  apt-get install -y -q --no-install-recommends cups printer-driver-cups-pdf >/dev/null 2>&1 ||
    { apt-get update -q >/dev/null && apt-get install -y -q --no-install-recommends cups printer-driver-cups-pdf >/dev/null; }
fi
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
  /usr/sbin/cupsd
  n=0
  until lpstat -r 2>/dev/null | grep -q "is running"; do
    n=$((n+1)); [ $n -le 50 ] || { echo "cupsd non si avvia"; exit 1; }
    sleep 0.2
  done
fi
if ! lpstat -p PDF >/dev/null 2>&1; then
  lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
fi
lpadmin -d PDF
echo "Stampante PDF pronta (i file vanno in ~/PDF)"
