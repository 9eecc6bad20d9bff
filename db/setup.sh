#!/usr/bin/env bash
# Prepara el servidor Firebird de la suite (como root): lo instala donde falta, deja cargar la
# biblioteca UDF ib_udf, lo arranca y espera a que responda, y deja las claves que el codigo
# espera: SYSDBA con '<db-password>' (App.config del Asistente) y el usuario de Bases.ini de
# BusinessMaker/Servicios con '<DB_PASSWORD>'. Correrlo dos veces no hace dano.
set -euo pipefail
USUARIO_BM=${USUARIO_BM:-EGSERVER}

if [ ! -x /usr/sbin/fbguard ] || ! command -v isql-fb >/dev/null; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq firebird3.0-server firebird3.0-utils >/dev/null
fi

conf=/etc/firebird/3.0/firebird.conf
udf=$(dirname "$(ls /usr/lib/*/firebird/3.0/UDF/ib_udf.so | head -n 1)")
cambio=0
if ! grep -qx "UdfAccess = Restrict $udf" "$conf"; then
  sed -i "s|^#\?\s*UdfAccess\s*=.*|UdfAccess = Restrict $udf|" "$conf"
  cambio=1
fi
if pgrep -x fbguard >/dev/null && [ $cambio = 1 ]; then
  pkill -x fbguard || true; pkill -x firebird || true; sleep 2
fi
pgrep -x fbguard >/dev/null || /usr/sbin/fbguard -daemon -forever
for i in $(seq 1 60); do
  (echo > /dev/tcp/127.0.0.1/3050) 2>/dev/null && break
  sleep 1
done

# La clave de SYSDBA vigente esta en SYSDBA.password (la del paquete, o la nuestra ya puesta).
. /etc/firebird/3.0/SYSDBA.password
gsec -user SYSDBA -password "$ISC_PASSWORD" -modify SYSDBA -pw '<db-password>'
gsec -user SYSDBA -password '<db-password>' -modify "$USUARIO_BM" -pw '<DB_PASSWORD>' 2>/dev/null ||
  gsec -user SYSDBA -password '<db-password>' -add "$USUARIO_BM" -pw '<DB_PASSWORD>'
sed -i "s|^ISC_PASSWORD=.*|ISC_PASSWORD=\"<db-password>\"|" /etc/firebird/3.0/SYSDBA.password
echo "Firebird listo en localhost:3050 (UDF en $udf)"
