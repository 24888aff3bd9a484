#!/usr/bin/env bash
# Stand-in for a drilling rig on a serial line (WITS level 0), for File > Connect to WITS data stream.
# Makes a pseudo-terminal whose program side is linked at PORT (default /dev/ttyUSB0, which Mono
# lists among the serial ports) and puts feeder.py on the other side, answering each prompt with
# the next records of INPUT (default records.txt beside this script). Runs until stopped (Ctrl-C);
# the program may close and reopen the port meanwhile. Usage: rig.sh [INPUT] [PORT] [RECORDS_PER_PROMPT]
here="$(cd "$(dirname "$0")" && pwd)"
input="$(realpath "${1:-$here/records.txt}")"
exec socat pty,raw,echo=0,link="${2:-/dev/ttyUSB0}" EXEC:"python3 -u $here/feeder.py $input ${3:-5}"
