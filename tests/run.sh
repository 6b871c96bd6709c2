#!/usr/bin/env bash
# SK2401 のテスト: 作業用データベース sk2401_test を db/ から作り直し、ビルドして xunit を mono と Xvfb で動かす。
set -euo pipefail
cd "$(dirname "$0")/.."
export PGHOST=localhost PGUSER=sk2401 PGPASSWORD=sk2401
dropdb --if-exists sk2401_test
createdb sk2401_test
psql -d sk2401_test -q -v ON_ERROR_STOP=1 -f db/schema.sql -f db/sample.sql
dotnet build tests/Tests.vbproj -nologo -v q
log=$(mktemp)
set +e
xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
    tests/bin/Debug/net48/Tests.dll | tee "$log"
rc=${PIPESTATUS[0]}
set -e
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\).*/\1 \2 \3/p' "$log" |
    while read -r total errors failed; do echo "$((total - errors - failed)) passed, $((errors + failed)) failed"; done
exit "$rc"
