#!/usr/bin/env bash
# Starts RilevazionePresenze under Mono. On first use it creates the two databases (the local attendance database from
# the program's schema, and the training database's stand-in with its sample data) in $RP_DATA (default
# ~/RilevazionePresenze), points the registry entries that the program reads at them, and builds the program.
set -euo pipefail
cd "$(dirname "$0")"
root=$(pwd)

need=""
command -v mono >/dev/null 2>&1 || need="$need mono-complete"
command -v sqlite3 >/dev/null 2>&1 || need="$need sqlite3"
command -v xvfb-run >/dev/null 2>&1 || need="$need xvfb xauth"
command -v gcc >/dev/null 2>&1 || need="$need gcc libc6-dev"
command -v socat >/dev/null 2>&1 || need="$need socat"
[ -d /usr/share/fonts/truetype/liberation ] || need="$need fonts-liberation"   # Arial's metrics, which the forms are drawn for
if [ -n "$need" ]; then apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need; fi

data="${RP_DATA:-$HOME/RilevazionePresenze}"
mkdir -p "$data/FotoProfessionisti"
[ -s "$data/AlboDb.mdb" ] || sqlite3 "$data/AlboDb.mdb" < stubs/AlboDb/AlboDb.sql
if [ ! -s "$data/PresenzeDb.mdb" ]; then
  # a local database is installed for one order: it gets the order's row from the training database
  sqlite3 "$data/PresenzeDb.mdb" < 002_RilevazionePresenze/src/Database/PresenzeDb.sql
  sqlite3 "$data/PresenzeDb.mdb" "ATTACH '$data/AlboDb.mdb' AS albo; INSERT INTO Z_Ordini SELECT * FROM albo.Z_Ordini;"
fi

# Mono keeps the registry as files; HKLM\SOFTWARE\VELVOVO Sviluppo Informatico\RilevazionePresenze holds the paths.
key="${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/software/velvovo sviluppo informatico/rilevazionepresenze"
# true when the key's values.xml holds a PresenzeDbPath; Mono writes an entry over two lines (name, then type and value)
path_set() { tr -d '\n' 2>/dev/null < "$1/values.xml" | grep -q 'name="PresenzeDbPath"[^>]*>[^<]'; }
if ! path_set "$key"; then
  mkdir -p "$key"
  cat > "$key/values.xml" <<XML
<values>
<value name="AlboDbPath" type="string">$data/</value>
<value name="AlboDbFileTitle" type="string">AlboDb.mdb</value>
<value name="PresenzeDbPath" type="string">$data/</value>
<value name="PresenzeDbFileTitle" type="string">PresenzeDb.mdb</value>
</values>
XML
fi

dotnet build 002_RilevazionePresenze/src/RilevazionePresenze.vbproj -c Release -nologo -v q -clp:ErrorsOnly
# lets Mono's SerialPort open a pseudo-terminal (a virtual reader, see the README)
gcc -shared -fPIC -o stubs/PtyModem/ptymodem.so stubs/PtyModem/ptymodem.c -ldl
export LD_PRELOAD="$root/stubs/PtyModem/ptymodem.so"
export MONO_IOMAP=all
# Windows' task scheduler, which the library starts as C:\Windows\System32\schtasks.exe: its stand-in's folder (see README)
export PATH="$root/stubs/SchTasks/bin/Release/net48:$PATH"
cd 002_RilevazionePresenze/src/bin/Release/net48
# the program reads and writes dates the Italian way, as its users run it: Mono takes the culture from LC_ALL or LANG
it="env LC_ALL=it_IT.UTF-8 LANG=it_IT.UTF-8"
if [ -n "${DISPLAY:-}" ]; then exec $it mono RilevazionePresenze.exe; else exec xvfb-run -a $it mono RilevazionePresenze.exe; fi
