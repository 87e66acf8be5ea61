#!/usr/bin/env bash
# Starts the stand-in server (Program.vb) that plays the manager server and the cloud service for
# the toolbox on this machine; it is not the real product. Makes and trusts its CA and certificate,
# points the cloud host name that src/ fixes at 127.0.0.1, and (re)starts the server in the
# background on 443 (and 3443 for a version 3). Running it again restarts it with fresh state.
# Usage: [STUB_DATA=file] bash stubs/start.sh [version]   (default: data.json and its version)
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
state=/tmp/avtoolbox-stub
mkdir -p "$state"
cloud=$(grep -o 'https://[^/"]*/api/login' "$here/../src/dlgenzo.vb" | head -1 | cut -d/ -f3)

if [ ! -f "$state/server.key" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=Toolbox Stand-in CA" \
    -keyout "$state/ca.key" -out "$state/ca.crt" 2>/dev/null
  openssl req -newkey rsa:2048 -nodes -subj "/CN=localhost" -keyout "$state/server.key" -out "$state/server.csr" 2>/dev/null
  printf 'subjectAltName=DNS:localhost,IP:127.0.0.1,DNS:%s\n' "$cloud" > "$state/san.ext"
  openssl x509 -req -in "$state/server.csr" -CA "$state/ca.crt" -CAkey "$state/ca.key" -CAcreateserial \
    -days 3650 -extfile "$state/san.ext" -out "$state/server.crt" 2>/dev/null
fi
if ! cmp -s "$state/ca.crt" /usr/local/share/ca-certificates/avtoolbox-stub.crt; then
  cp "$state/ca.crt" /usr/local/share/ca-certificates/avtoolbox-stub.crt
  update-ca-certificates >/dev/null 2>&1
fi
grep -q "[[:space:]]$cloud\$" /etc/hosts || echo "127.0.0.1 $cloud" >> /etc/hosts

if [ ! -f "$state/bin/avstub.dll" ] || [ -n "$(find "$here" -newer "$state/bin/avstub.dll" \( -name '*.vb' -o -name '*.vbproj' \))" ]; then
  dotnet build -nologo -v q -c Release -o "$state/bin" "$here/Stub.vbproj" >"$state/build.log" || { cat "$state/build.log"; exit 1; }
fi
if [ -f "$state/pid" ]; then kill "$(cat "$state/pid")" 2>/dev/null || true; sleep 0.5; fi
STUB_VERSION=${1:-} nohup dotnet "$state/bin/avstub.dll" "${STUB_DATA:-$here/data.json}" "$state/server.crt" "$state/server.key" >"$state/server.log" 2>&1 &
echo $! > "$state/pid"
for _ in $(seq 100); do
  curl -s -o /dev/null https://localhost/log && { cat "$state/server.log"; exit 0; }
  sleep 0.2
done
cat "$state/server.log"; exit 1
