#!/bin/sh
# Plain stand-in for the Arduino, a device on a serial port: socat holds a pty pair whose
# program end is linked at PORT (a /dev/ttyUSB name, which Mono's SerialPort lists), and prints
# each line that arrives at its other end. Run the program with stubs/modemlines.so preloaded.
# Usage: stubs/arduino.sh [PORT]   (root, for the link in /dev)
exec socat -u pty,raw,echo=0,link="${1:-/dev/ttyUSB0}" -
