#!/usr/bin/env python3
"""Stand-in for a modem on a serial port: makes a pseudo-terminal, links its path to the argument
and answers each command that ends in a carriage return, OK for an AT command, ERROR otherwise.
Usage: python3 modem.py /tmp/serialcommax-com3"""
import os
import pty
import signal
import sys

link = sys.argv[1]
master, slave = pty.openpty()
if os.path.lexists(link):
    os.remove(link)
os.symlink(os.ttyname(slave), link)
signal.signal(signal.SIGTERM, lambda *_: sys.exit(0))
pending = b""
try:
    while True:
        pending += os.read(master, 1024)
        while b"\r" in pending:
            command, pending = pending.split(b"\r", 1)
            answer = b"OK" if command.strip().upper().startswith(b"AT") else b"ERROR"
            os.write(master, b"\r\n" + answer + b"\r\n")
finally:
    os.remove(link)
