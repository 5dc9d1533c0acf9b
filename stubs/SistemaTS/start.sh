#!/bin/sh
# Avvia lo stand-in dei server Sistema TS e degli host di download (vedi Programma.vb).
# Compila lo stand-in e i due programmi stand-in del fornitore, genera (solo la prima volta) il
# certificato HTTPS e SanitelCF.cer con la sua chiave, mette il certificato HTTPS dove lo legge
# l'HttpListener di Mono e lo rende fidato (cert-sync --user), scrive in /etc/hosts le righe
# 127.0.0.1 per gli host che il programma nomina, e lancia lo stand-in in background.
# Richiede root (porte 80/443 e /etc/hosts). Fermare con stop.sh.
set -e
QUI=$(cd "$(dirname "$0")" && pwd)
BIN="$QUI/bin"
CERT="$BIN/cert"
HOSTS="www.software-updates.example www.updates.example www.vendor-downloads.example www.netcheck.example invioSS730p.sanita.finanze.it invioSS730pTest.sanita.finanze.it"

if [ -f "$BIN/SistemaTS.pid" ] && kill -0 "$(cat "$BIN/SistemaTS.pid")" 2>/dev/null; then
  echo "Stand-in Sistema TS gia' avviato (pid $(cat "$BIN/SistemaTS.pid"))"
  exit 0
fi

dotnet build "$QUI/SistemaTS.vbproj" -o "$BIN" -nologo -v q >/dev/null
dotnet build "$QUI/../Aggiornamenti/TORVALIOAggiornamentiRALRANOR.vbproj" -o "$BIN/programmi" -nologo -v q >/dev/null
dotnet build "$QUI/../Assistenza/TORVALIOAssistenza.vbproj" -o "$BIN/programmi" -nologo -v q >/dev/null

mkdir -p "$CERT"
# Certificato HTTPS per gli host del Sistema TS. Con alcune chiavi l'HttpListener di Mono perde la
# chiave privata (verificato da SistemaTS.exe --verifica-certificato): allora se ne fa un'altra.
n=0
until [ -f "$CERT/https.pem" ] && mono "$BIN/SistemaTS.exe" --verifica-certificato "$CERT/https.cer" "$CERT/https.pvk"; do
  n=$((n+1)); [ $n -le 10 ] || { echo "Certificato HTTPS non utilizzabile da Mono"; exit 1; }
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -sha256 -subj "/CN=invioSS730p.sanita.finanze.it" \
    -addext "subjectAltName=DNS:invioSS730p.sanita.finanze.it,DNS:invioSS730pTest.sanita.finanze.it,DNS:localhost" \
    -keyout "$CERT/https.key" -out "$CERT/https.pem" 2>/dev/null
  openssl x509 -in "$CERT/https.pem" -outform DER -out "$CERT/https.cer"
  openssl rsa -in "$CERT/https.key" -outform PVK -pvk-none -out "$CERT/https.pvk" 2>/dev/null
done
if [ ! -f "$CERT/SanitelCF.pfx" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -sha256 -subj "/CN=SanitelCF stand-in Sistema TS" \
    -keyout "$CERT/sanitel.key" -out "$CERT/sanitel.pem" 2>/dev/null
  openssl x509 -in "$CERT/sanitel.pem" -outform DER -out "$CERT/SanitelCF.cer"
  openssl pkcs12 -export -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1 -passout pass: \
    -inkey "$CERT/sanitel.key" -in "$CERT/sanitel.pem" -out "$CERT/SanitelCF.pfx"
fi

# Certificato per l'HttpListener di Mono (<ApplicationData>/.mono/httplistener/443.cer/.pvk) e fiducia.
PORTA_HTTPS=${SISTEMATS_PORTA_HTTPS:-443}
LISTENER="${XDG_CONFIG_HOME:-$HOME/.config}/.mono/httplistener"
mkdir -p "$LISTENER"
cp "$CERT/https.cer" "$LISTENER/$PORTA_HTTPS.cer"
cp "$CERT/https.pvk" "$LISTENER/$PORTA_HTTPS.pvk"
# cert-sync riconosce i certificati dal soggetto: uno vecchio con lo stesso soggetto va tolto prima.
rm -f "${XDG_CONFIG_HOME:-$HOME/.config}/.mono/new-certs/Trust/$(openssl x509 -noout -subject_hash -in "$CERT/https.pem").0"
cert-sync --user "$CERT/https.pem" >/dev/null

# Host del programma su questa macchina (mai db.example). /etc/hosts si riscrive sul posto.
for h in $HOSTS; do
  grep -q "[[:space:]]$h[[:space:]]*# SistemaTS stand-in" /etc/hosts || echo "127.0.0.1 $h # SistemaTS stand-in" >> /etc/hosts
done

nohup mono "$BIN/SistemaTS.exe" > "$BIN/SistemaTS.log" 2>&1 &
echo $! > "$BIN/SistemaTS.pid"
i=0
until grep -q "in ascolto" "$BIN/SistemaTS.log" 2>/dev/null; do
  i=$((i+1))
  if [ $i -gt 50 ] || ! kill -0 "$(cat "$BIN/SistemaTS.pid")" 2>/dev/null; then
    cat "$BIN/SistemaTS.log"; echo "Stand-in Sistema TS non avviato"; exit 1
  fi
  sleep 0.2
done
echo "Stand-in Sistema TS avviato (pid $(cat "$BIN/SistemaTS.pid")), log in $BIN/SistemaTS.log"
