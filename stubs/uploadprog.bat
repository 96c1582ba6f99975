#!/bin/sh
# Stand-in for BrickOS's uploadprog.bat, which sends the saved path program
# to the LEGO RCX robot through its infrared tower.
# No robot or tower is here, so it only logs the request in the folder the program runs in.
echo "uploadprog.bat: upload program to the RCX" >> stubs.log
