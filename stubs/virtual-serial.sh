#!/usr/bin/env bash
# Stand-in for the CNC control's serial line: the control is a device, not rebuilt here.
# Makes a linked pair of pseudo-terminals with socat: COM1 in the given folder (CNCDNC's output
# folder) for the program, and CNC1 beside it for the machine. What is written into one end is
# read from the other. Runs until stopped.
cd "${1:-.}" || exit 1
exec socat pty,raw,echo=0,link=COM1 pty,raw,echo=0,link=CNC1
