#!/usr/bin/env bash
# Prepares this machine as the suite's installer would: MariaDB on
# 127.0.0.1:3306, CUPS with a cups-pdf printer as default, DataDir with DISPDDL.DB3, the stand-in
# servers from stubs/. Idempotent: a second call reuses what runs. Source it or run it.
set -u
ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)"
RUN="$ROOT/.run"                       # git-ignored state: database files, logs
DATADIR="${ZENTAZA_DATADIR:-/usr/share/Zentaza}"
PROGRAMDIR="${ZENTAZA_PROGRAMDIR:-/Zentaza}"
# LTC mode (argument LTC) takes CommonApplicationData\Zentaza_LTC and ProgramFiles\Zentaza_LTC (Common's SQL_Cls)
DATADIR_LTC="${DATADIR}_LTC" PROGRAMDIR_LTC="${PROGRAMDIR}_LTC"
STANDIN_HOSTS="smtp.gmail.com fileserver.example keyservice.example photo-sockets.example statsrelay.example statsserver.example statshost.example stats-host.example stats-server.example statsdns.example"
# the vendor's web endpoints and fixed download URLs reach the web stand-in (stubs/WebStandin)
export ZENTAZA_FTDI_DIR="$RUN/ftdi"
export http_proxy=http://127.0.0.1:8088 https_proxy=http://127.0.0.1:8088 no_proxy=localhost,127.0.0.1
DB_USER="${ZENTAZA_DB_USER:-zentaza}"
DB_PASS="${ZENTAZA_DB_PASS:-Zentaza-2026}"
mkdir -p "$RUN"

start_mariadb() {
  if mysqladmin --protocol=tcp -h127.0.0.1 -P3306 -uroot ping >/dev/null 2>&1 ||
     mysqladmin -S "$RUN/mysqld.sock" -uroot ping >/dev/null 2>&1; then return 0; fi
  if [ ! -d "$RUN/mysql/mysql" ]; then
    mkdir -p "$RUN/mysql"
    mysql_install_db --user=root --datadir="$RUN/mysql" --tmpdir="$RUN" --auth-root-authentication-method=normal >"$RUN/mysql_install.log" 2>&1
  fi
  # tmpdir of its own: a starting server deletes every #sql* file in its tmpdir (other servers' temp tables in a shared /tmp)
  (mysqld --user=root --datadir="$RUN/mysql" --tmpdir="$RUN" --bind-address=127.0.0.1 --port=3306 \
     --socket="$RUN/mysqld.sock" --lower_case_table_names=1 --pid-file="$RUN/mysqld.pid" \
     --log-error="$RUN/mysqld.err" --max-connections=500 >/dev/null 2>&1 &)
  for _ in $(seq 1 60); do
    mysqladmin -S "$RUN/mysqld.sock" -uroot ping >/dev/null 2>&1 && break; sleep 1
  done
  mysql -S "$RUN/mysqld.sock" -uroot -e "CREATE USER IF NOT EXISTS '$DB_USER'@'localhost' IDENTIFIED BY '$DB_PASS';
    CREATE USER IF NOT EXISTS '$DB_USER'@'127.0.0.1' IDENTIFIED BY '$DB_PASS';
    CREATE USER IF NOT EXISTS '$DB_USER'@'%' IDENTIFIED BY '$DB_PASS';
    GRANT ALL PRIVILEGES ON *.* TO '$DB_USER'@'localhost' WITH GRANT OPTION;
    GRANT ALL PRIVILEGES ON *.* TO '$DB_USER'@'127.0.0.1' WITH GRANT OPTION;
    GRANT ALL PRIVILEGES ON *.* TO '$DB_USER'@'%' WITH GRANT OPTION; FLUSH PRIVILEGES;"
}

start_cups() {
  command -v cupsd >/dev/null 2>&1 || return 0
  if ! lpstat -r 2>/dev/null | grep -q "is running"; then
    (cupsd >/dev/null 2>&1 || /usr/sbin/cupsd >/dev/null 2>&1) ; sleep 2
  fi
  if ! lpstat -p PDF >/dev/null 2>&1; then
    lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd >/dev/null 2>&1 ||
      lpadmin -p PDF -v cups-pdf:/ -E -m everywhere >/dev/null 2>&1
  fi
  lpadmin -d PDF >/dev/null 2>&1 || true
}

lay_datadir() {
  local DATADIR="$1"
  mkdir -p "$DATADIR" "$DATADIR/Temp"
  if [ -f "$ROOT/schema/DISPDDL.sql" ]; then
    if [ ! -f "$DATADIR/DISPDDL.DB3" ] || [ "$ROOT/schema/DISPDDL.sql" -nt "$DATADIR/DISPDDL.DB3" ]; then
      rm -f "$DATADIR/DISPDDL.DB3"; sqlite3 "$DATADIR/DISPDDL.DB3" < "$ROOT/schema/DISPDDL.sql"
    fi
  fi
  # the files the installer lays into DataDir (tray icon, agreement texts: placeholders here)
  cp -u "$ROOT"/install/DataDir/* "$DATADIR"/ 2>/dev/null
  # the saved server login (Common's Load_MySql_Auth), as Installation_Conversion_Task's MySQL setup would save it
  if [ ! -f "$DATADIR/MYSQLCFG.DB3" ] && [ -f "$DATADIR/DISPDDL.DB3" ]; then
    local cols
    cols=$(sqlite3 "$DATADIR/DISPDDL.DB3" "SELECT group_concat(COL_NAME || ' ' || COL_TYPE, ', ') FROM DDL_DEF
      WHERE DB_NAME='MYSQLCFG' AND TB_NAME='CONFIG' AND ENGINE='SQLITE'")
    sqlite3 "$DATADIR/MYSQLCFG.DB3" "CREATE TABLE CONFIG ($cols);
      INSERT INTO CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES
      ('MYSQL_SERVER', 'LOCALHOST', 0, 'Y', 0), ('MYSQL_PORT', '3306', 0, 'Y', 0),
      ('MYSQL_USER', '$DB_USER', 0, 'Y', 0), ('MYSQL_PW', '$DB_PASS', 0, 'Y', 0),
      ('MYSQL_STORE_ID', '', 0, 'Y', 0), ('MYSQL_NEW_INSTALL', 'False', 0, 'Y', 0);"
  fi
  # local files the installer lays, their tables from DISPDDL and no rows: STDSETS.DB3 (Custom Set
  # Maker's built-in sets), DISPERR.DB3 (the error tables the tray start reads)
  local db tb
  for db in STDSETS DISPERR; do
    [ -s "$DATADIR/$db.DB3" ] || [ ! -f "$DATADIR/DISPDDL.DB3" ] && continue
    for tb in $(sqlite3 "$DATADIR/DISPDDL.DB3" "SELECT DISTINCT TB_NAME FROM DDL_DEF WHERE DB_NAME='$db' AND ENGINE='SQLITE'"); do
      sqlite3 "$DATADIR/$db.DB3" "CREATE TABLE $tb ($(sqlite3 "$DATADIR/DISPDDL.DB3" "SELECT group_concat(COL_NAME || ' ' ||
        COL_TYPE, ', ') FROM DDL_DEF WHERE DB_NAME='$db' AND TB_NAME='$tb' AND ENGINE='SQLITE'"));"
    done
  done
}

lay_emar_cloud() {
  # the eMAR cloud's stand-in (SQL_Cls.eMAR_Cloud_Server = LOCALHOST): databases LORA (the beacons) and
  # LTCDSPSR (LTCPACK, and the packs eMAR confirm publishes: PACK, BLISTER2, BLISTER_DETAIL2), their tables
  # as DISPDDL gives them under DISPEMAR, in the form Common's Create_MySQL_Table writes, no rows. LTC
  # mode's own LTCDSPSR tables (LTCBLSTR_DETAIL ...) have other names.
  [ -f "$DATADIR/DISPDDL.DB3" ] || return 0
  sqlite3 "$DATADIR/DISPDDL.DB3" "SELECT 'CREATE DATABASE IF NOT EXISTS ' || D || '; CREATE TABLE IF NOT EXISTS ' || D || '.' || TB_NAME || ' ( ' ||
    group_concat(COL_NAME || ' ' || COL_TYPE || CASE WHEN COL_WIDTH = 0 THEN iif(N, ' ', ' NOT NULL ') WHEN COL_TYPE = 'TEXT' THEN ' NOT NULL '
      ELSE ' ( ' || COL_WIDTH || ' ) ' || iif(N, '', 'NOT NULL') END ||
      CASE WHEN substr(COL_TYPE, 1, 8) = 'DATETIME' OR COL_TYPE = 'DATE' THEN iif(trim(COL_DEFAULT) = '', '',
        ' DEFAULT ' || iif(upper(COL_DEFAULT) LIKE '%CURRENT%', COL_DEFAULT, quote(COL_DEFAULT)))
      WHEN COL_TYPE = 'TEXT' OR (COL_WIDTH = 0 AND trim(COL_DEFAULT) = '') THEN ''
      ELSE ' DEFAULT ' || iif(COL_WIDTH = 0, COL_DEFAULT, quote(COL_DEFAULT)) END, ',') ||
    ifnull(', PRIMARY KEY (' || group_concat(iif(trim(KEY) <> '', COL_NAME, NULL)) || ')', '') || ') CHARACTER SET utf8mb4;'
    FROM (SELECT iif(TB_NAME = 'LORA', 'LORA', 'LTCDSPSR') D, upper(trim(COL_DEFAULT)) = 'NULL' N, * FROM DDL_DEF WHERE DB_NAME = 'DISPEMAR'
      AND ENGINE = 'MYSQL' AND TB_NAME IN ('LORA', 'LTCPACK', 'PACK', 'BLISTER2', 'BLISTER_DETAIL2') ORDER BY rowid) GROUP BY TB_NAME" |
    mysql --protocol=tcp -h127.0.0.1 -P3306 -u"$DB_USER" -p"$DB_PASS"
}

install_programs() {
  # ProgramDir is SpecialFolder.ProgramFiles & "\Zentaza": "" under Mono, so "/Zentaza" with
  # MONO_IOMAP=all. The suite's programs start each other from there, so the built programs are laid
  # in as the installer would.
  mkdir -p "$PROGRAMDIR" "$PROGRAMDIR_LTC"
  for d in "$ROOT"/*/bin/Debug; do
    ls "$d"/*.exe >/dev/null 2>&1 && cp -ru "$d"/. "$PROGRAMDIR"/ && cp -ru "$d"/. "$PROGRAMDIR_LTC"/
  done
  # Custom Set Maker's barcode fonts for this user: Mono draws a private font's text blank, so its
  # CustomFont takes the family by name from the machine's fonts
  mkdir -p ~/.local/share/fonts && cp -u "$ROOT"/Custom_Set_Maker/Resources/*.ttf ~/.local/share/fonts/ && fc-cache >/dev/null 2>&1
  return 0
}

map_hosts() {
  # the hosts the code names for the vendor's servers and mail reach the stand-ins on this machine
  local h
  for h in $STANDIN_HOSTS; do
    grep -qE "^127\.0\.0\.1[[:space:]]+$h\$" /etc/hosts 2>/dev/null || echo "127.0.0.1 $h" >> /etc/hosts
  done
}

start_stubs() {
  # each stand-in server in stubs/ has a start script stubs/*/start.sh (idempotent)
  for s in "$ROOT"/stubs/*/start.sh; do [ -f "$s" ] && bash "$s" >/dev/null 2>&1; done
  return 0
}

export ZENTAZA_PROGRAMDIR="$PROGRAMDIR" ZENTAZA_DB_USER="$DB_USER" ZENTAZA_DB_PASS="$DB_PASS" ZENTAZA_DATADIR="$DATADIR"
export MONO_IOMAP=all
if [ "${1:-}" != "--functions-only" ]; then
  start_mariadb; start_cups; lay_datadir "$DATADIR"; lay_datadir "$DATADIR_LTC"; lay_emar_cloud; install_programs; map_hosts; start_stubs
fi
