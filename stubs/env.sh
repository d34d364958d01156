# Puts the host stand-ins of stubs/ in front of the program: explorer and xdg-open on PATH, and
# libshell32.so (built here on first use) on LD_LIBRARY_PATH. Source it: . stubs/env.sh
STUBS="$(cd "$(dirname "${BASH_SOURCE[0]:-$0}")" && pwd)"
[ "$STUBS/libshell32.so" -nt "$STUBS/shell32.c" ] || cc -shared -fPIC -o "$STUBS/libshell32.so" "$STUBS/shell32.c"
chmod +x "$STUBS/explorer" "$STUBS/xdg-open"
export PATH="$STUBS:$PATH"
export LD_LIBRARY_PATH="$STUBS${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
