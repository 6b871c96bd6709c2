#!/usr/bin/env bash
# SK2401 の起動: データベース sk2401 が無ければ db/ のスキーマとサンプルで作り、ビルドして mono で動かす。
set -euo pipefail
cd "$(dirname "$0")"
export PGHOST=localhost PGUSER=sk2401 PGPASSWORD=sk2401
psql -d postgres -tAc "SELECT 1 FROM pg_database WHERE datname = 'sk2401'" | grep -q 1 || createdb sk2401
if [ -z "$(psql -d sk2401 -tAc "SELECT to_regclass('t_zaiko')")" ]; then
    psql -d sk2401 -q -v ON_ERROR_STOP=1 -f db/schema.sql -f db/sample.sql
fi
dotnet build src/SK2401.vbproj -nologo -v q
exec mono src/bin/Debug/net48/SK2401.exe
