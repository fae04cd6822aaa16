#!/usr/bin/env python3
"""Stand-in for the hardware program that shares WelneMex's slots (Pribevel.Slots): the file
Pribevel_Slots in the temp folder, 1000 little-endian 4-byte floats, slot N at byte N * 4.

python3 stubs/slots.py 1=1000 2=0   writes slots (button 1 pressed, button 2 released)
python3 stubs/slots.py 5 6 7 8      prints those slots (the lamps)
"""
import mmap
import os
import struct
import sys
import tempfile

SIZE = 1000 * 4
fd = os.open(os.path.join(tempfile.gettempdir(), "Pribevel_Slots"), os.O_RDWR | os.O_CREAT, 0o666)
if os.fstat(fd).st_size < SIZE:
    os.ftruncate(fd, SIZE)
with mmap.mmap(fd, SIZE) as slots:
    for arg in sys.argv[1:]:
        slot, _, value = arg.partition("=")
        if value:
            struct.pack_into("<f", slots, int(slot) * 4, float(value))
        else:
            print(f"{slot}={struct.unpack_from('<f', slots, int(slot) * 4)[0]:g}")
os.close(fd)
