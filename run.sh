#!/bin/sh
# Starts the program in ./run (where femtemp and kekka are written), with the WordPad stand-in
# laid where Mono's Shell finds output1's "c:\program files\accessories\wordpad".
top=$(cd "$(dirname "$0")" && pwd)
mkdir -p "$top/run/c:/program files/accessories" && cd "$top/run" || exit 1
ln -sf "$top/stubs/wordpad" 'c:\program files\accessories\wordpad'
ln -sf "$top/stubs/wordpad" 'c:/program files/accessories/wordpad'
exec mono "$top/src/bin/Debug/net48/plane2dsmshanal.exe" "$@"
