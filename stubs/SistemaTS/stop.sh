#!/bin/sh
# Ferma lo stand-in avviato da start.sh e toglie da /etc/hosts le righe che start.sh vi ha scritto.
QUI=$(cd "$(dirname "$0")" && pwd)
BIN="$QUI/bin"
if [ -f "$BIN/SistemaTS.pid" ]; then
  kill "$(cat "$BIN/SistemaTS.pid")" 2>/dev/null || true
  rm -f "$BIN/SistemaTS.pid"
fi
if grep -q "# SistemaTS stand-in" /etc/hosts; then
  RESTO=$(grep -v "# SistemaTS stand-in" /etc/hosts)
  printf '%s\n' "$RESTO" > /etc/hosts
fi
echo "Stand-in Sistema TS fermato"
