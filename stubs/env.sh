# Sourced by start.sh and tests/run.sh: what the program needs around it on this machine.
# - The catalogue server's stand-in: stubs/www served as static files on 127.0.0.1:80 (python3 -m http.server), with
#   catalogo.example pointed at 127.0.0.1 in /etc/hosts; its databases (schema and sample rows), their date and the
#   installer's stand-in are made here when missing.
# - A display (Xvfb :99) where none is set; the explorer stand-in first on PATH; the culture and Mono's path mapping
#   that the code's dd/MM/yyyy dates and backslash paths need.
raiz="$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)"
www="$raiz/stubs/www/catalogo/downloads/CATALOGO"
grep -q " catalogo.example" /etc/hosts || echo "127.0.0.1 catalogo.example" >> /etc/hosts
for banco in dat.xdat dat2.xdat; do
  [ -f "$www/$banco" ] || cat "$raiz/src/schema.sql" "$raiz/stubs/amostra.sql" | sqlite3 "$www/$banco"
done
# The served database's date: when it was published, a second after any dat.xdat that the build has just made.
[ -f "$www/versao_banco.txt" ] || { sleep 1; date +"%d/%m/%Y %H:%M:%S" > "$www/versao_banco.txt"; }
if [ ! -f "$www/instalador_welriza.exe" ]; then
  dotnet build "$raiz/stubs/instalador/instalador.vbproj" -nologo -v q -o "$raiz/stubs/instalador/bin"
  cp "$raiz/stubs/instalador/bin/instalador_welriza.exe" "$www/"
fi
if ! (exec 3<>/dev/tcp/127.0.0.1/80) 2>/dev/null; then
  setsid python3 -m http.server 80 --bind 127.0.0.1 --directory "$raiz/stubs/www" >/dev/null 2>&1 < /dev/null &
  sleep 1
fi
if [ -z "$DISPLAY" ]; then
  export DISPLAY=:99
  pgrep -f "Xvfb :99" >/dev/null || { setsid Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 < /dev/null & sleep 2; }
fi
export PATH="$raiz/stubs/bin:$PATH" LANG=pt_BR.UTF-8 MONO_IOMAP=all
