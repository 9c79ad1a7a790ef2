#!/usr/bin/env bash
# Stand-in-Umgebung für die Server und Programme des Herstellers (als root): Debian-Pakete, Hosts,
# Zertifikat, Konto kunde/geheim, Arbeitsordner out/lauf mit Link C: auf /, Installer und
# Zip-Dateien aus Download.vb, nginx und Xvfb :99.
set -euo pipefail
cd "$(dirname "$0")"
pakete='mono-complete ca-certificates-mono xvfb nginx openssl zip'
dpkg -s $pakete >/dev/null 2>&1 || {
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q $pakete
}
grep -q ' www.softwarehaus.example' /etc/hosts || echo '127.0.0.1 www.softwarehaus.example downloads.example' >>/etc/hosts
mkdir -p out/www/kundenbereich/diana/32bit out/terra out/lauf
ln -sfn / out/lauf/C:
if [ ! -f out/server.crt ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=www.softwarehaus.example/O=Stand-in $(date +%s%N)" \
    -addext 'subjectAltName=DNS:www.softwarehaus.example,DNS:downloads.example' \
    -addext 'basicConstraints=critical,CA:TRUE' -keyout out/server.key -out out/server.crt 2>/dev/null
fi
cert-sync --user out/server.crt >/dev/null
echo "kunde:$(openssl passwd -apr1 geheim)" >out/htpasswd
ln -sfn ../../../aktversionen.txt out/www/kundenbereich/aktversionen.txt
dotnet build Herstellerprogramm -o out/bin -v q -nologo >/dev/null
cp out/bin/Herstellerprogramm.exe out/terra/TalnoRio.Exe
cp out/bin/Herstellerprogramm.exe out/terra/Terra_DDE.exe
echo 'Platzhalter (Stand-in)' >out/Diana.Mde
for f in $(grep -o 'diana/32bit/[^"]*' ../src/Download.vb | sed 's#.*/##'); do
  case "$f" in
    *.exe) cp out/bin/Herstellerprogramm.exe "out/www/kundenbereich/diana/32bit/$f" ;;
    *.zip) rm -f "out/www/kundenbereich/diana/32bit/$f"; (cd out && zip -q "www/kundenbereich/diana/32bit/$f" Diana.Mde) ;;
  esac
done
[ -f out/nginx.pid ] && kill "$(cat out/nginx.pid)" 2>/dev/null && sleep 1
nginx -p "$PWD/" -c nginx.conf
pgrep -x Xvfb >/dev/null || { Xvfb :99 -screen 0 1024x768x24 >/dev/null 2>&1 & sleep 1; }
