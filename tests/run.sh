#!/usr/bin/env bash
# The test command: builds the solution, starts Xvfb on a display of its own and the stand-ins in
# stubs/ (on a fresh data folder), runs dotnet test on the solution, then stops what it started.
set -u
top=$(cd "$(dirname "$0")/.." && pwd)
# A stand-in started as the README says holds the server's ports: it is stopped first.
bash "$top/stubs/stop.sh"
export MONO_IOMAP=all
export SQLEXPRESS_DATA=$(mktemp -d)
export INSTLOC=$(mktemp -d)
display=:$((200 + RANDOM % 500))
Xvfb "$display" -screen 0 1280x1024x24 >/dev/null 2>&1 &
xvfb=$!
export DISPLAY=$display
# The tests write the programs' registry values: they are put back as they were at the end.
registry=/etc/mono/registry/LocalMachine/software/lansavik/amv3
saved=$(mktemp -d)
[ -e "$registry/values.xml" ] && cp "$registry/values.xml" "$saved/"
stop() {
  bash "$top/stubs/stop.sh"
  kill "$xvfb" 2>/dev/null
  if [ -e "$saved/values.xml" ]; then cp "$saved/values.xml" "$registry/"; else rm -f "$registry/values.xml"; fi
}
trap stop EXIT
dotnet build "$top/Archiving.slnx" -nologo -v q || exit 1
bash "$top/stubs/start.sh" || exit 1
dotnet test "$top/Archiving.slnx" --no-build -nologo "$@"
