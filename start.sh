#!/usr/bin/env bash
# Starts the Virtual Printer program under Mono and Xvfb's display (or the current one) with its
# stand-ins: the SQL Server stand-in on 127.0.0.1:14330 (database data/ixleza.sqlite, login sa /
# heslo), the public web service on 127.0.0.1:8733, cmd on PATH and the remote-help program beside
# the program.
set -e
cd "$(dirname "$0")"
dotnet build VirtualPrinter.sln -nologo -v q -clp:ErrorsOnly
B=bin/Debug/net48
APP=002_IXLEZA7VirtualPrinterMulti/src/$B
cp stubs/RemoteHelp/$B/vzdalenapomoc.exe "$APP/"
export MONO_IOMAP=all LANG=cs_CZ.UTF-8 PATH="$PWD/stubs/cmd/$B/launcher:$PATH"
mkdir -p data
mono stubs/SqlServer/$B/SqlServer.exe 14330 data/ixleza.sqlite sa heslo "$APP/Schema.sql" > data/sqlserver.log &
mono stubs/PublicWS/$B/PublicWS.exe 8733 > data/publicws.log &
trap 'kill $(jobs -p) 2>/dev/null' EXIT
mono "$APP/IXLEZA7VirtualPrinterMulti.exe"
