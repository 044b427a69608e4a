#!/usr/bin/env bash
# Starts the viewer against the stand-ins in this folder, all in run/ (made anew here, but for
# run/data, which keeps the saved user settings): the WS-2300 station on ./COM1 with the sample
# memory, and the upload service on 127.0.0.1:8023 (UPLOAD_PORT), which the copied
# ws23xxViewer.exe.config names as UploadUrl. StationId KXX123, Password secret and UploadInterval
# 0.5 minutes are written as the saved user settings when none are saved yet.
# Usage, from the checkout: bash stubs/start.sh   (xvfb-run -a bash stubs/start.sh without a display)
set -eu
cd "$(dirname "$0")/.."
export LC_ALL=C
dotnet build ws23xx.sln -nologo -v q
gcc -shared -fPIC -o stubs/modemlines.so stubs/modemlines.c -ldl
mkdir -p run && find run -mindepth 1 -maxdepth 1 ! -name data -exec rm -rf {} + && cp src/ws23xxViewer/bin/Debug/net48/* run/ && cd run
port=${UPLOAD_PORT:-8023}
sed -i "s|<value>https://[^<]*</value>|<value>http://127.0.0.1:$port/weatherstation/updateweatherstation.php</value>|" ws23xxViewer.exe.config

# Mono keeps user settings in $XDG_DATA_HOME/<company>/<exe>_Url_<sha1 of the exe's URL>/user.config.
export XDG_DATA_HOME=$PWD/data
settings=data/ws23xxViewer/ws23xxViewer.exe_Url_$(printf %s "file://$PWD/ws23xxViewer.exe" | sha1sum | cut -c1-40)
mkdir -p "$settings"
[ -f "$settings/user.config" ] || {
  echo '<?xml version="1.0" encoding="utf-8"?>'
  echo '<configuration><userSettings><ws23xxViewer.My.MySettings>'
  for pair in StationId=KXX123 Password=secret VerifyPassword=secret UploadInterval=0.5; do
    echo "<setting name=\"${pair%%=*}\" serializeAs=\"String\"><value>${pair#*=}</value></setting>"
  done
  echo '</ws23xxViewer.My.MySettings></userSettings></configuration>'
} > "$settings/user.config"

trap 'kill $(jobs -p) 2>/dev/null' EXIT
mono ../stubs/ws2300station/bin/Debug/net48/ws2300station.exe ../stubs/ws2300station/sample-memory.txt COM1 &
mono ../stubs/wuupload/bin/Debug/net48/wuupload.exe "$port" KXX123 secret &
until [ -L COM1 ]; do sleep 0.2; done
LD_PRELOAD=$PWD/../stubs/modemlines.so mono ws23xxViewer.exe
