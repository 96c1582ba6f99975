#!/bin/sh
# Stand-in for BrickOS's uploadfirm.bat, which sends the BrickOS firmware
# to the LEGO RCX robot through its infrared tower.
# No robot or tower is here, so it only logs the request in the folder the program runs in.
echo "uploadfirm.bat: upload firmware to the RCX" >> stubs.log
