#!/bin/bash
# Stand-in wrapper: makes the stand-in certificates on first use, has Mono trust them, starts
# proxy.py in the background, points the program at it through http_proxy,
# sets MONO_IOMAP and FONTCONFIG_FILE, runs the command it is given and stops
# the stand-in again.  Usage: stubs/run.sh COMMAND [ARGS...]
here="$(cd "$(dirname "$0")" && pwd)"
certs="$here/certs"
if [ ! -f "$certs/server.crt" ]; then
    mkdir -p "$certs" && cd "$certs" || exit 1
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=Updater stand-in CA $(date +%s)-$$" \
        -keyout ca.key -out ca.crt 2>/dev/null
    openssl req -newkey rsa:2048 -nodes -subj "/CN=updater.example" -keyout server.key -out server.csr 2>/dev/null
    printf 'subjectAltName=DNS:updater.example,DNS:files.updater.example,DNS:raw.githubusercontent.com,DNS:befonts.com\n' > san.ext
    openssl x509 -req -in server.csr -CA ca.crt -CAkey ca.key -CAcreateserial -days 3650 \
        -extfile san.ext -out server.crt 2>/dev/null
    cd - >/dev/null
fi
# cert-sync makes the user's store hold this CA alone, so another checkout's run can't leave it untrusted.
cert-sync --user "$certs/ca.crt" >/dev/null
mkdir -p "$here/font"
cp -u /usr/share/fonts/truetype/dejavu/DejaVuSans.ttf "$here/font/"

port="${STUB_PORT:-8765}"
python3 "$here/proxy.py" "$port" "$certs/server.crt" "$certs/server.key" &
pid=$!
trap 'kill $pid' EXIT
until (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; do sleep 0.1; done

export http_proxy="http://127.0.0.1:$port" MONO_IOMAP=all
export FONTCONFIG_FILE="${FONTCONFIG_FILE-$here/fonts.conf}"
"$@"
