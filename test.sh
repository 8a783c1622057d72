#!/usr/bin/env bash
# Builds the program, its stand-ins and the tests, then runs the tests under Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/Tests.vbproj -nologo -v q
export LANG=ja_JP.UTF-8
# Windows sign-in goes through GSSAPI's NTLM (gss-ntlmssp), which takes its user from this file.
if [ -z "${NTLM_USER_FILE:-}" ]; then
    export NTLM_USER_FILE="$(mktemp)"
    echo "WORKGROUP:pharmacy:password" > "$NTLM_USER_FILE"
fi
runner="$(find ~/.nuget/packages/xunit.runner.console/2.9.3 -name xunit.console.exe -path '*net48*' | head -n 1)"
cd tests/bin/Debug/net48
xvfb-run -a mono "$runner" Tests.dll -noappdomain -parallel none
