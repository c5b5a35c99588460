#!/bin/bash
# Starts TORVITRO on this machine: loads the stand-in database, sets the settings that name places
# of this machine when they are absent, and runs the program under Mono with stubs/ on PATH.
set -e
cd "$(dirname "$0")"
bash stubs/baza.sh
dotnet build src -v q -nologo
R=~/.mono/registry/CurrentUser/software/torvitro/values.xml
mkdir -p "$(dirname "$R")"
[ -f "$R" ] || printf '<values>\n</values>\n' > "$R"
ustaw() { grep -q "name=\"$1\"" "$R" || sed -i "s|</values>|<value name=\"$1\" type=\"string\">$2</value>\n</values>|" "$R"; }
ustaw Serwer_Baza CDN_Firma
ustaw "Ścieżka do etykiet" "$HOME/etykiety"
ustaw "Ścieżka do drukarki" "$HOME/drukarka.txt"
export LANG=pl_PL.UTF-8 MONO_IOMAP=all PATH="$PWD/stubs:$PATH"
if [ -n "$DISPLAY" ]; then exec mono src/bin/Debug/net48/TORVITRO.exe "$@"; fi
exec xvfb-run -a -s "-screen 0 1280x900x24" mono src/bin/Debug/net48/TORVITRO.exe "$@"
