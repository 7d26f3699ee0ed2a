#!/bin/bash
# Starts TelroTro with every stand-in it needs (after stubs/install.sh); the stand-ins stop when it closes.
cd "$(dirname "$0")"
dotnet build src/TelroTro.vbproj -c Release -v q -nologo || exit 1
mkdir -p "C:/TelroTro/PDF" "C:/TelroTro/Temp"   # the program's C:\TelroTro folders, relative here under MONO_IOMAP
bash stubs/start-services.sh
trap 'bash stubs/start-services.sh stop' EXIT
MONO_IOMAP=all mono src/bin/Release/net48/TelroTro.exe
