#!/bin/sh
# Stand-in for BrickOS's OpenHelp.bat, which opens the program's help.
# The help is not here, so it only logs the request in the folder the program runs in.
echo "OpenHelp.bat: open help" >> stubs.log
