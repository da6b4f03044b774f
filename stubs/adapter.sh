#!/usr/bin/env bash
# Starts the adapter stand-in (stubs/Adapter) as COM<n>: socat makes a pseudo-terminal, links it as
# /dev/ttyUSB<n>, which My.Computer.Ports lists, and runs the stand-in on its other end; the link
# COM<n> in the working directory is what Mono's SerialPort opens. It first builds the stand-in and
# the preload library stubs/bin/ptyserial.so when needed; run Form1 with LD_PRELOAD set to the latter.
# Usage: adapter.sh <n> [<own address> <firmware text> [bond=<address>]... [found=<address>,<class>]...]
#        adapter.sh <n> off      a port where nothing answers, as with the adapter switched off
#        adapter.sh              builds, and starts nothing
# It prints the pid of socat, which leads its own process group: `kill -- -<pid>` takes the port away.
set -e
stubs=$(cd "$(dirname "$0")" && pwd)
if [ -n "${ADAPTER_ARGS+set}" ]; then   # socat runs this script again as the stand-in
    eval "set -- $ADAPTER_ARGS"
    exec dotnet "$stubs/bin/Adapter.dll" "$@"
fi
mkdir -p "$stubs/bin"
[ "$stubs/bin/ptyserial.so" -nt "$stubs/ptyserial.c" ] ||
    gcc -shared -fPIC -O2 -o "$stubs/bin/ptyserial.so" "$stubs/ptyserial.c" -ldl
for source in "$stubs"/Adapter/*.vb*; do
    [ "$stubs/bin/Adapter.dll" -nt "$source" ] || { dotnet build "$stubs/Adapter" -o "$stubs/bin" >&2; break; }
done
[ "$#" -gt 0 ] || exit 0
n=$1
shift
[ "$#" -gt 0 ] || set -- 0012F3000001 "3.7 stand-in" bond=0012F3000002 bond=0012F3000003 found=0012F3000004,001F00
if [ "$1" = off ]; then
    far="SYSTEM:exec sleep infinity"
else
    export ADAPTER_ARGS="$(printf '%q ' "$@")"
    far="EXEC:$stubs/adapter.sh"
fi
setsid socat "pty,raw,echo=0,link=/dev/ttyUSB$n" "$far" </dev/null >/dev/null 2>&1 &
for _ in $(seq 100); do [ -e "/dev/ttyUSB$n" ] && break; sleep 0.1; done
ln -sfn "/dev/ttyUSB$n" "COM$n"
echo $!
