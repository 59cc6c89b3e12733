#!/usr/bin/env bash
# Starts what the program needs here: MariaDB (if it is not running), the databases of db/ (each file
# db/NAME.sql makes database NAME; its statements can be run again), and the SQL Server stand-in
# (stubs/SqlServer) on 127.0.0.1:1433, in the background; and builds the mail program stand-in
# (stubs/SieMail) and the camera program stand-in (stubs/SieWcm) into stubs/ProgramFiles, the folder
# that programfiles names for the program; and makes the folders that src/app.config names for the
# items' pictures (modPathInsumos) and for SierraDocs with its Inventarios (strPathDocs).
set -e
cd "$(dirname "$0")/.."
if ! mariadb -e "SELECT 1" >/dev/null 2>&1; then
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld 2>/dev/null || true
  (mysqld_safe >/dev/null 2>&1 &)
  for i in $(seq 1 60); do mariadb -e "SELECT 1" >/dev/null 2>&1 && break; sleep 1; done
fi
for f in db/*.sql; do
  base=$(basename "$f" .sql)
  mariadb -e "CREATE DATABASE IF NOT EXISTS \`$base\` CHARACTER SET utf8mb4"
  mariadb "$base" < "$f"
done
# The mail program stand-in, where frmPre_Presupuesto2 looks for it under %ProgramFiles%.
mai="stubs/ProgramFiles/Utilerias VEGA/Utilerias de Base de Datos SQL"
[ -f "$mai/SieMail.exe" ] || dotnet build stubs/SieMail -nologo -v:q -o "$mai" >/dev/null
# The camera program stand-in, started by the item catalogue by the name SieWcm.
[ -f "$mai/SieWcm" ] || { dotnet build stubs/SieWcm -nologo -v:q -o "$mai" >/dev/null && cp "$mai/SieWcm.exe" "$mai/SieWcm"; }
mkdir -p /tmp/VegaDocs/BitMaps/Insumos /tmp/SierraDocs/Inventarios
if ! (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then
  dotnet build stubs/SqlServer -nologo -v:q -c Release -o stubs/SqlServer/bin/out >/dev/null
  nohup dotnet stubs/SqlServer/bin/out/SqlServer.dll --port 1433 >/tmp/lanlarel-sqlserver.log 2>&1 &
  for i in $(seq 1 30); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 1; done
fi
