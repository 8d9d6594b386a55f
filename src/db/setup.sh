#!/bin/bash
# 名簿閲覧のデータベースを作り直す（root で実行。何度流しても同じ結果になる）。
#
# SQL Server のインスタンスに当たるのは、ログイン（eturan.ini [DB] User）と同じ名前の
# PostgreSQL データベース。その中に:
#   public                 … stubs/tsql_compat.sql（T-SQL の LEN / REPLICATE / 文字列の + / datetime）
#   [DB] Database のスキーマ … 主データベース（台帳ひな型の表、schema.sql、seed.sql）
# 台帳ＤＢ（[DB] DatabaseD & 番号）のスキーマは、プログラムが名簿登録のときに SMO の代替で作る。
#
# 名前とパスワードはすべて src/eturan.ini（Shift-JIS）から読む。PostgreSQL 15 が動いていること
# （pg_ctlcluster 15 main start）。ログイン・データベースがあれば消して作り直す。
#
# 使い方: src/db/setup.sh [eturan.ini のパス]
set -euo pipefail

dir=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
root=$(cd "$dir/../.." && pwd)
ini=${1:-$dir/../eturan.ini}
compat=$root/stubs/tsql_compat.sql

# ini の [section] key の値（前後の空白を除く）
ini値() {
    iconv -f CP932 -t UTF-8 "$ini" | tr -d '\r' | awk -v sec="[$1]" -v key="$2" '
        /^[ \t]*\[/ { gsub(/[ \t]/, ""); insec = ($0 == sec); next }
        insec && index($0, "=") {
            k = substr($0, 1, index($0, "=") - 1); gsub(/^[ \t]+|[ \t]+$/, "", k)
            if (k == key) { v = substr($0, index($0, "=") + 1); gsub(/^[ \t]+|[ \t]+$/, "", v); print v; exit }
        }'
}

login=$(ini値 DB User)
password=$(ini値 DB Password)
schema=$(ini値 DB Database)
ledger=$dir/$(ini値 DB DatabaseD).bak

for f in "$compat" "$ledger" "$dir/schema.sql" "$dir/seed.sql"; do
    [ -r "$f" ] || { echo "setup.sh: $f がありません" >&2; exit 1; }
done
if [ -z "$login" ] || [ -z "$schema" ]; then
    echo "setup.sh: $ini の [DB] User / Database が空です" >&2; exit 1
fi

psql() { runuser -u postgres -- psql -X -q -v ON_ERROR_STOP=1 "$@"; }

# ログインとデータベース（照合順序 C: コードや yyyyMMdd の文字列比較が素直に並ぶ）
psql -d postgres -v login="$login" -v password="$password" <<'SQL'
SET client_min_messages = warning;
DROP DATABASE IF EXISTS :"login" WITH (FORCE);
DROP ROLE IF EXISTS :"login";
CREATE ROLE :"login" LOGIN PASSWORD :'password';
CREATE DATABASE :"login" OWNER :"login" TEMPLATE template0 ENCODING 'UTF8' LC_COLLATE 'C' LC_CTYPE 'C';
SQL

# T-SQL 互換（public、postgres の持ち物）、続いてログインの持ち物として主スキーマを作る
psql -d "$login" -v login="$login" -v schema="$schema" \
     -v compat="$compat" -v ledger="$ledger" -v schemafile="$dir/schema.sql" -v seed="$dir/seed.sql" <<'SQL'
\i :compat
SET ROLE :"login";
CREATE SCHEMA :"schema";
ALTER DATABASE :"login" SET search_path = :"schema", public;
SET search_path = :"schema", public;
\i :ledger
\i :schemafile
\i :seed
SQL

echo "setup.sh: データベース $login（主スキーマ $schema）を作りました"
