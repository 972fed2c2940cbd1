#!/usr/bin/env bash
# Stand-in for the instrument at the far end of the serial line.
# It makes a pseudo-terminal at PORT_PATH (the port to give the loader) and stays silent on its
# other end until the loader sends the line UPDATE; then it runs lrzsz's XMODEM receiver: rx sends
# the NAK, takes the 128-byte blocks with their checksum, ACKs them and the closing EOT, and writes
# what it received to OUTPUT_DIR/received.bin (through a file of its own, since rx empties its
# output when it starts). Then it waits for the next UPDATE, so the line stays open for the EOT's
# ACK and the next upload; it ends with socat. rx talks through pipes, not a terminal: on a
# terminal it flushes its output as it exits, which can drop the EOT's ACK.
# usage: instrument.sh PORT_PATH [OUTPUT_DIR]
set -eu
port=$1
out=${2:-.}
mkdir -p "$out"
cd "$out"   # rx in restricted mode takes no '/' in the output name
exec socat PTY,link="$port",raw,echo=0 \
    SYSTEM:'while kill -0 $PPID 2>/dev/null && read -r line; do [ "${line%?}" = UPDATE ] && rx -X -y incoming.bin && mv incoming.bin received.bin; done'
