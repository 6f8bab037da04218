#!/bin/bash
# Starts the SQL Server stand-in (if none runs yet) and then the program, under Xvfb where there is no display.
# 'bash start.sh veleprodaja' runs instead the wholesale program's stand-in (stubs/Veleprodaja) for the
# company and year open in the program (its settings file MatIni.XML).
cd "$(dirname "$0")"
prog=src/bin/Debug/net48/Proizvodnja.exe
[ "${1:-}" = veleprodaja ] && prog="stubs/Veleprodaja/bin/Debug/net48/Veleprodaja.exe src/bin/Debug/net48/MatIni.XML"
[ -f ${prog%% *} ] || dotnet build Proizvodnja.slnx -nologo -v q || exit 1
. ./start-sqlserver.sh
. ./start-cups.sh
# The program keeps its schema files in c:\NordazaSchemeZ; under Mono that is a folder of the current one.
mkdir -p c:/NordazaSchemeZ
# The forms' Windows font is looked up as a font of Arial's widths (see fonts.conf).
export FONTCONFIG_FILE="$PWD/fonts.conf"
if [ -n "${DISPLAY:-}" ]; then
  mono $prog
else
  # openbox activates new windows, as a desktop does; some forms act on Activated.
  xvfb-run -a -s "-screen 0 1280x1024x24" sh -c "openbox & mono $prog"
fi
