#!/usr/bin/env bash
# Construye, prueba e inicia los dos programas (ver README.md).
#   ./ejecutar.sh pruebas                 construye todo y corre todas las pruebas
#   ./ejecutar.sh calcula [serie id ver]  inicia CalculaPrecio.exe en programa/
#   ./ejecutar.sh lanzador                inicia Lanzador.exe en programa/
set -euo pipefail
cd "$(dirname "$0")"
export LANG=es_AR.UTF-8

construir() {
  dotnet build tests/Pruebas.vbproj -nologo -v q
  dotnet build stubs/ServicioHabilitacion/ServicioHabilitacion.vbproj -nologo -v q
}

# El reemplazo del servicio de habilitacion; deja en la carpeta dada las descargas que falten
iniciar_servicio() {
  mono stubs/ServicioHabilitacion/bin/ServicioHabilitacion.exe "$1" &
  servicio=$!
  trap 'kill $servicio' EXIT
  for _ in $(seq 100); do
    (echo > /dev/tcp/localhost/8731) 2> /dev/null && return
    sleep 0.2
  done
  echo "El servicio de habilitacion no responde" >&2
  exit 1
}

ventana() {
  if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1280x1024x24" "$@"; fi
}

case "${1:-}" in
  pruebas)
    construir
    iniciar_servicio tests/bin
    PATH="$PWD/tests/abridor:$PATH" ventana mono "$PWD/tests/bin/Pruebas.exe" ;;
  calcula | lanzador)
    exe=CalculaPrecio.exe
    [ "$1" = lanzador ] && exe=Lanzador.exe
    shift
    # Se construye solo si falta: construir vuelve a poner las configuraciones de programa/
    [ -f programa/Lanzador.exe ] && [ -f stubs/ServicioHabilitacion/bin/ServicioHabilitacion.exe ] || construir
    iniciar_servicio programa
    cd programa
    ventana mono "$exe" "$@" ;;
  *)
    echo "uso: $0 pruebas | calcula [serie identificador version] | lanzador" >&2
    exit 2 ;;
esac
