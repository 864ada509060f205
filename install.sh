#!/bin/bash
# Does what the handheld's installer did: builds the program, creates the device's folders (and
# their lower-case links), copies the program to /RennoLor, creates DeviceLeadWater.sdf and
# DeviceLeadWaterBackup.sdf from the schema files in src/ when they are absent, and copies the images.
set -e
cd "$(dirname "$0")"
dotnet build src/RennoLor.vbproj -c Release -o build/RennoLor -v q -nologo
mkdir -p /RennoLor "/My Documents" "/Application Data" /application /temp
for l in /rennolor /rennoLor; do [ -e "$l" ] || ln -s /RennoLor "$l"; done
[ -e "/my documents" ] || ln -s "/My Documents" "/my documents"
[ -e "/application data" ] || ln -s "/Application Data" "/application data"
cp -r build/RennoLor/. /RennoLor/
cp src/TestPic.jpg src/background1.jpg /RennoLor/
[ -f /RennoLor/DeviceLeadWater.sdf ] || sqlite3 /RennoLor/DeviceLeadWater.sdf < src/DeviceLeadWater.sql
[ -f /RennoLor/DeviceLeadWaterBackup.sdf ] || sqlite3 /RennoLor/DeviceLeadWaterBackup.sdf < src/DeviceLeadWaterBackup.sql
