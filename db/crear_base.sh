#!/usr/bin/env bash
# Crea una base Firebird desde db/schema.sql (como SYSDBA) y da al usuario de BusinessMaker
# derechos sobre todas sus tablas, vistas, procedimientos, funciones y generadores.
# Uso: db/crear_base.sh RUTA.FDB [datos.sql ...]   La base que ya exista se reemplaza.
set -euo pipefail
aqui=$(cd "$(dirname "$0")" && pwd)
base=$1; shift
USUARIO_BM=${USUARIO_BM:-EGSERVER}
echo "DROP DATABASE;" | isql-fb -q -user SYSDBA -password '<db-password>' "localhost:$base" >/dev/null 2>&1 || true
{
  echo "CREATE DATABASE 'localhost:$base' USER 'SYSDBA' PASSWORD '<db-password>' PAGE_SIZE 8192 DEFAULT CHARACTER SET WIN1252;"
  echo "SET AUTODDL ON;"
  cat "$aqui/schema.sql"
  # COMMIT abre una transaccion nueva, que ya ve las tablas recien creadas.
  cat <<SQL
COMMIT;
SET TERM ^ ;
EXECUTE BLOCK AS
  DECLARE n VARCHAR(63);
BEGIN
  FOR SELECT TRIM(RDB\$RELATION_NAME) FROM RDB\$RELATIONS WHERE RDB\$SYSTEM_FLAG = 0 INTO :n DO
    EXECUTE STATEMENT 'GRANT ALL ON ' || n || ' TO USER $USUARIO_BM';
  FOR SELECT TRIM(RDB\$PROCEDURE_NAME) FROM RDB\$PROCEDURES WHERE COALESCE(RDB\$SYSTEM_FLAG, 0) = 0 INTO :n DO
    EXECUTE STATEMENT 'GRANT EXECUTE ON PROCEDURE ' || n || ' TO USER $USUARIO_BM';
  FOR SELECT TRIM(RDB\$FUNCTION_NAME) FROM RDB\$FUNCTIONS WHERE COALESCE(RDB\$SYSTEM_FLAG, 0) = 0 INTO :n DO
    EXECUTE STATEMENT 'GRANT EXECUTE ON FUNCTION ' || n || ' TO USER $USUARIO_BM';
  FOR SELECT TRIM(RDB\$GENERATOR_NAME) FROM RDB\$GENERATORS WHERE RDB\$SYSTEM_FLAG = 0 INTO :n DO
    EXECUTE STATEMENT 'GRANT USAGE ON SEQUENCE ' || n || ' TO USER $USUARIO_BM';
END^
SET TERM ; ^
COMMIT;
SQL
  for datos in "$@"; do cat "$datos"; echo "COMMIT;"; done
} | isql-fb -q -b -ch WIN1252 -user SYSDBA -password '<db-password>'
