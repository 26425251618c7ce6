#!/usr/bin/env bash
# Starts the SQL Server stand-in (stubs/SqlServerStandIn) on 127.0.0.1 and OzSQL under Mono.
# Settings: OZSQL_DATA (data folder of <name>.db files, default ./data), OZSQL_PORT (1433),
# OZSQL_USER (sa) and OZSQL_PASSWORD (OzSQL-stand-in1): the one login the stand-in takes.
set -e
cd "$(dirname "$0")"
data=${OZSQL_DATA:-$PWD/data}
port=${OZSQL_PORT:-1433}
user=${OZSQL_USER:-sa}
password=${OZSQL_PASSWORD:-OzSQL-stand-in1}
dotnet build src/OzSQL.vbproj -v q -nologo
dotnet build stubs/SqlServerStandIn/SqlServerStandIn.vbproj -v q -nologo
dotnet stubs/SqlServerStandIn/bin/Debug/net10.0/SqlServerStandIn.dll --data "$data" --user "$user" --password "$password" --port "$port" &
standin=$!
trap 'kill $standin 2>/dev/null' EXIT
# Server discovery (stubs/SqlDataSourceEnumerator.vb) broadcasts on this machine, where the stand-in answers.
export OZSQL_BROADCAST=127.255.255.255
# Win認証: gss-ntlmssp signs this user in from an NTLM user file (DOMAIN:user:password) outside the
# tree; the stand-in takes any integrated login as signed in.
if [ -z "$NTLM_USER_FILE" ]; then
  export NTLM_USER_FILE=${TMPDIR:-/tmp}/ozsql-ntlm-$(id -un)
  echo "WORKGROUP:$(id -un):OzSQL-stand-in" > "$NTLM_USER_FILE"
fi
# The connection file beside the program (five lines, code page 932), written once.
bin=src/bin/Debug/net48
if [ ! -e $bin/OzSQLCon.txt ] && [ ! -e $bin/OzSQL_Con.txt ]; then
  printf '127.0.0.1,%s\r\nSQL\r\n%s\r\n%s\r\n\r\n' "$port" "$user" "$password" > $bin/OzSQL_Con.txt
fi
if [ -z "$DISPLAY" ]; then
  Xvfb :99 -screen 0 1280x900x24 & xvfb=$!
  trap 'kill $standin $xvfb 2>/dev/null' EXIT
  export DISPLAY=:99
fi
cd $bin && MONO_IOMAP=all mono OzSQL.exe
