#!/bin/sh
# H0302NZ: PostgreSQL 15 を（なければ入れて）起動し、データベース h0302nz を作り直して、
# Oracle の関数と表 stubs/db/oracle.sql、スキーマ src/DB/*.sql（名前順）と見本データ stubs/db/sample*.sql を読み込む。
# 何度でも実行できる（毎回データベースを消して作り直す）。root で実行する（root 以外は sudo を使う）。
set -eu
export LC_ALL=C

DB_NAME=h0302nz
DB_USER=h0302nz
DB_PASS=h0302nz
PG_VER=15

HERE=$(cd "$(dirname "$0")" && pwd)
ROOT=$(cd "$HERE/../.." && pwd)

if [ "$(id -u)" = 0 ]; then
    SUDO=""
    AS_PG="runuser -u postgres --"
else
    SUDO="sudo"
    AS_PG="sudo -u postgres"
fi

# 1. PostgreSQL が入っていなければ入れる
if [ ! -x /usr/lib/postgresql/$PG_VER/bin/postgres ]; then
    echo "setup: installing PostgreSQL $PG_VER"
    $SUDO env DEBIAN_FRONTEND=noninteractive apt-get update -q </dev/null
    $SUDO env DEBIAN_FRONTEND=noninteractive apt-get install -y -q postgresql-$PG_VER postgresql-client-$PG_VER </dev/null
fi

# 2. クラスターがなければ作り、止まっていれば起動する
if ! pg_lsclusters -h | grep -q "^$PG_VER main"; then
    $SUDO pg_createcluster $PG_VER main </dev/null
fi
if ! pg_lsclusters -h | grep "^$PG_VER main" | grep -q online; then
    echo "setup: starting PostgreSQL $PG_VER"
    $SUDO pg_ctlcluster $PG_VER main start </dev/null
fi
i=0
until $AS_PG psql -q -d postgres -c "SELECT 1" >/dev/null 2>&1; do
    i=$((i + 1))
    if [ $i -ge 30 ]; then
        echo "setup: PostgreSQL did not start" >&2
        exit 1
    fi
    sleep 1
done

# 3. ロールを（なければ）作り、データベースを作り直す
$AS_PG psql -q -v ON_ERROR_STOP=1 -d postgres </dev/null <<SQL
DO \$\$
BEGIN
    IF NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = '$DB_USER') THEN
        CREATE ROLE $DB_USER LOGIN PASSWORD '$DB_PASS';
    ELSE
        ALTER ROLE $DB_USER LOGIN PASSWORD '$DB_PASS';
    END IF;
END
\$\$;
SET client_min_messages = warning;
DROP DATABASE IF EXISTS $DB_NAME WITH (FORCE);
CREATE DATABASE $DB_NAME OWNER $DB_USER TEMPLATE template0 ENCODING 'UTF8' LC_COLLATE 'C' LC_CTYPE 'C';
SQL

# 4. Oracle の関数と表、スキーマと見本データを、プログラムと同じユーザーで（127.0.0.1 経由で）読み込む
load() {
    echo "setup: loading $1"
    PGCLIENTENCODING=UTF8 PGPASSWORD=$DB_PASS psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U $DB_USER -d $DB_NAME \
        -f "$1" </dev/null >/dev/null
}
load "$HERE/oracle.sql"
for f in "$ROOT"/src/DB/*.sql; do
    load "$f"
done
load "$HERE/sample.sql"
load "$HERE/sample_hacyu.sql"

# 5. 画面のフォント名（ＭＳ ゴシック 等）を IPA ゴシックに読み替える
if [ -d /etc/fonts/conf.d ]; then
    $SUDO cp "$HERE/../fonts/99-ms-gothic.conf" /etc/fonts/conf.d/
fi

echo "setup: database $DB_NAME ready on 127.0.0.1"
