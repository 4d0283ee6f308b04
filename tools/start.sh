#!/bin/sh
# Starts DORRINOR with the stand-ins it needs: builds the program into DIR, starts the SQL Server
# stand-in (stubs/SqlServer, database DIR/DORRINOR.db) and the local mail servers (tools/mailsrv.sh),
# writes DIR/DORRINOR.exe.config pointing the program's settings at them, and runs the program.
# usage: tools/start.sh DIR PARTY_ID MAIL_USER [SQL_PORT]
#   MAIL_USER is user1 or user2 (mailboxes user1@example.test / user2@example.test, passwords secret1 / secret2)
set -e
DIR=$(realpath -m "${1:?usage: $0 DIR PARTY_ID MAIL_USER [SQL_PORT]}"); PARTY=${2:?party id}; MAILUSER=${3:?mail user}
SQL_PORT=${4:-14331}
cd "$(dirname "$0")/.."
ROOT=$(pwd)
MAILDIR=/tmp/dorrinor-mail
mkdir -p "$DIR"; chmod 755 "$DIR"
export MONO_IOMAP=all

dotnet build -c Release -o "$DIR" 001_DORRINOR/src/DORRINOR.vbproj >"$DIR/build.log" 2>&1 || { cat "$DIR/build.log"; exit 1; }
dotnet build -c Release -o "$DIR/sqlserver" stubs/SqlServer/SqlServer.csproj >>"$DIR/build.log" 2>&1 || { cat "$DIR/build.log"; exit 1; }

if ! kill -0 "$(cat "$DIR/sqlserver.pid" 2>/dev/null)" 2>/dev/null; then
  dotnet "$DIR/sqlserver/SqlServer.dll" "$SQL_PORT" "$DIR/DORRINOR.db" sa 'Dorrinor#Local1' "$ROOT/001_DORRINOR/src/DORRINOR.sql" >"$DIR/sqlserver.log" 2>&1 &
  echo $! > "$DIR/sqlserver.pid"
  sleep 2
fi
kill -0 "$(cat "$MAILDIR/smtpd.pid" 2>/dev/null)" 2>/dev/null || sh tools/mailsrv.sh start "$MAILDIR"

# Mono's settings provider takes the defaults of all settings (user-scoped too) from the exe.config's
# applicationSettings; what the user saves in Tools > Options goes to the user.config under XDG_DATA_HOME,
# one per instance folder.
setting() { printf '      <setting name="%s" serializeAs="String"><value>%s</value></setting>\n' "$1" "$2"; }
{
  cat <<XML
<?xml version="1.0" encoding="utf-8"?>
<configuration>
  <configSections>
    <sectionGroup name="applicationSettings" type="System.Configuration.ApplicationSettingsGroup, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089">
      <section name="DORRINOR.My.MySettings" type="System.Configuration.ClientSettingsSection, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" requirePermission="false" />
    </sectionGroup>
  </configSections>
  <applicationSettings>
    <DORRINOR.My.MySettings>
XML
  setting MSH2ConnectionStringUserOverride "Data Source=127.0.0.1,$SQL_PORT;Initial Catalog=DORRINOR;User ID=sa;Password=Dorrinor#Local1;Encrypt=False"
  setting MyPartyID "$PARTY"
  setting MyEmailAddress "$MAILUSER@example.test"
  setting SMTP_Host 127.0.0.1; setting SMTP_Port 2525; setting SMTP_Enable_SSL False
  setting POP_Host 127.0.0.1; setting POP_Port 2110; setting POP_Enable_SSL False
  setting POP_Username "$MAILUSER"; setting POP_Password "secret${MAILUSER#user}"
  printf '    </DORRINOR.My.MySettings>\n  </applicationSettings>\n</configuration>\n'
} > "$DIR/DORRINOR.exe.config"

cd "$DIR"
export XDG_DATA_HOME="$DIR/userdata"
if [ -n "${DISPLAY:-}" ]; then exec mono DORRINOR.exe; else exec xvfb-run -a mono DORRINOR.exe; fi
