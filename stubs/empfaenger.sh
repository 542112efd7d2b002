#!/bin/sh
# Stand-in for an NMEA GPS receiver on a serial port: makes a pseudo-terminal at $1 (the path to
# enter as the program's COM port) with socat and writes the sentences of the NMEA file $2
# (default: the drive in fahrt.nmea beside this script) to it, one about every half second, over
# and over. The program needs LD_PRELOAD=stubs/libcoredll.so to open the line.
port=${1:-/tmp/gps}
datei=${2:-$(dirname "$0")/fahrt.nmea}
while :; do
    while IFS= read -r satz; do
        printf '%s\r\n' "$satz"
        sleep 0.5
    done < "$datei"
done | socat -u STDIN "pty,link=$port,raw,echo=0"
