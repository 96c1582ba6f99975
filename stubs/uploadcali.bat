#!/bin/sh
# Stand-in for BrickOS's uploadcali.bat, which sends the calibration program
# to the LEGO RCX robot through its infrared tower.
# No robot or tower is here, so it only logs the request in the folder the program runs in.
echo "uploadcali.bat: upload calibration to the RCX" >> stubs.log
