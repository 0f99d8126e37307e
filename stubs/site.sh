#!/usr/bin/env bash
# Stand-in for the update site: builds the stand-in module program (modulo/), lays out actS9/
# with one archive for each line of its index files, and serves it on 127.0.0.1.
# Usage: stubs/site.sh [PORT [FOLDER]]   (8917, and a new temporary folder, when none is given)
set -e
here=$(cd "$(dirname "$0")" && pwd)
www=${2:-$(mktemp -d)}
mkdir -p "$www"
dotnet build "$here/modulo" -o "$www/bin" -nologo -v q >&2
cp -r "$here/actS9" "$www/"
for dir in "$www/actS9" "$www/actS9/beta"; do
  for zip in $(cut -d' ' -f1 "$dir/index.txt"); do
    module=${zip%%_*}
    exe=$module.exe
    [ "$module" = s9updater ] && exe=s9updater.tmp
    cp "$www/bin/modulo.exe" "$www/$exe"
    (cd "$www" && python3 -m zipfile -c "$dir/$zip" "$exe")
  done
done
exec python3 -m http.server "${1:-8917}" --bind 127.0.0.1 --directory "$www"
