#!/bin/sh
# Lays the BrickOS batch-file stand-ins out in folder $1, under the paths that the program starts
# with Shell: Mono first looks for a file of the literal name with backslashes, then runs the same
# path with slashes, relative to the working folder.
here=$(cd "$(dirname "$0")" && pwd)
batchs="c:/cygwin/brickos-0.2.6.10.6/batchs"
mkdir -p "$1/$batchs"
for f in uploadprog uploadfirm uploadcali OpenHelp; do
    ln -sf "$here/$f.bat" "$1/$batchs/$f.bat"
    ln -sf "$batchs/$f.bat" "$1/c:\\cygwin\\brickos-0.2.6.10.6\\batchs\\$f.bat"
done
