#!/bin/sh
# Builds the updater, serves stubs/update-server on 127.0.0.1, points the built updater at it and
# runs it from a scratch working folder that holds the client's C:/Users/Public/BV-Client/key.txt.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
port=8765
dotnet build "$root/src/Update.vbproj"
out="$root/src/bin/Debug/net48"
sed -i "s|<value>.*</value>|<value>http://127.0.0.1:$port</value>|" "$out/Update.exe.config"
python3 -m http.server "$port" --bind 127.0.0.1 --directory "$root/stubs/update-server" &
server=$!
trap 'kill $server' EXIT
scratch=$(mktemp -d)
mkdir -p "$scratch/C:/Users/Public/BV-Client"
echo key > "$scratch/C:/Users/Public/BV-Client/key.txt"
sleep 1
cd "$scratch"
MONO_IOMAP=all mono "$out/Update.exe"
echo "Client folder $scratch/C:/Users/Public/BV-Client now holds:"
ls -l "$scratch/C:/Users/Public/BV-Client"
