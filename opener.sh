# Sourced by start.sh and tests/run.sh. Debian's Mono 6.8 opens an address with Process.Start only
# when a program stands at <PATH folder>/<address>; it never reaches xdg-open itself. So this makes
# such a program for the purchase address, in a temporary folder first on PATH: it hands the
# address on to xdg-open.
purchase=http://www.elrirel.example/purchase.php
opener=$(mktemp -d)
mkdir -p "$opener/${purchase%/*}"
printf '#!/bin/sh\nexec xdg-open %s\n' "$purchase" > "$opener/$purchase"
chmod +x "$opener/$purchase"
export PATH=$opener:$PATH
