#!/usr/bin/env bash
# Builds and starts the program, with the SQL Server stand-in (stubs/SqlServer) on 127.0.0.1:1433.
# Its files (C:\DBSetting.xml and the rest) and the databases are kept in ./data.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/seltetra.vbproj -nologo -v q
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q
mkdir -p data
export LANG=ja_JP.UTF-8
if [ -z "${NTLM_USER_FILE:-}" ]; then
    export NTLM_USER_FILE="$PWD/data/ntlm_user"
    echo "WORKGROUP:pharmacy:password" > "$NTLM_USER_FILE"
fi
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe --data data/db &
server=$!
trap 'kill $server' EXIT
sleep 1
cd data
mono ../src/bin/Debug/net48/seltetra.exe
