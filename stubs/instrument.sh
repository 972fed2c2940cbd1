#!/usr/bin/env bash
# Stand-in for the instrument at the far end of the serial line.
# It makes a pseudo-terminal at PORT_PATH (the port to give the loader) and runs lrzsz's
# XMODEM receiver on its other end: rx sends the NAK, takes the 128-byte blocks with their
# checksum, ACKs them and the closing EOT, and writes what it received to OUTPUT_DIR/received.bin.
# rx starts again after each upload (into a file of its own, since it empties its output when it
# starts), so the line stays open for the EOT's ACK and the next upload; it ends with socat.
# usage: instrument.sh PORT_PATH [OUTPUT_DIR]
set -eu
port=$1
out=${2:-.}
mkdir -p "$out"
cd "$out"   # rx in restricted mode takes no '/' in the output name
exec socat PTY,link="$port",raw,echo=0 \
    SYSTEM:'while kill -0 $PPID 2>/dev/null; do rx -X -y incoming.bin && mv incoming.bin received.bin; done',pty,raw,echo=0
