#!/usr/bin/env python3
"""Stand-in for the LIN RS232 converter box (a device, not to be had here).

Plays one box on a pseudo-terminal, linked as COMn (default COM3) in the current folder, where
the program's serial ports look for it. It reads the frames that the program's Send_Message
writes ("LINCB", ID, two length bytes for IDs below 64, data, ck, 255 - ck) and answers as the
program's Handle_Recv decodes ("RESP:", ID, bytes, ck1, 255 - ck1), computed from what it got.
Usage: linbox.py [COMn]; it runs until it is ended (SIGTERM or SIGINT).
"""
import os
import pty
import signal
import sys
import tty

REVISION = 3
OK, BAD_CHECKSUM, INVALID_COMMAND = 0x4F, 0x20, 0x21
# Data bytes that each box command carries.
COMMAND_LENGTHS = {129: 0, 130: 0, 131: 0, 132: 0, 145: 1, 146: 2, 147: 1, 148: 1,
                   149: 1, 150: 1, 151: 2, 152: 0}


def reply(rid, data):
    body = b"RESP:" + bytes([rid]) + bytes(data)
    ck = sum(body) % 256
    return body + bytes([ck, 255 - ck])


def protected_id(ident):
    bit = lambda n: (ident >> n) & 1
    p0 = bit(0) ^ bit(1) ^ bit(2) ^ bit(4)
    p1 = 1 - (bit(1) ^ bit(3) ^ bit(4) ^ bit(5))
    return ident | (p0 << 6) | (p1 << 7)


def lin_checksum(data, seed=0):
    """Inverted sum with the carry added back in; seeded with the protected ID under LIN 2.0."""
    total = seed
    for b in data:
        total += b
        if total >= 256:
            total -= 255
    return 255 - total


def bus_frame(ident, data, lin20):
    """The frame as seen on the bus, in groups of four fields, each with its length indicator."""
    fields = list(data)
    if fields:
        fields.append(lin_checksum(data, protected_id(ident) if lin20 else 0))
    out = []
    while len(fields) > 4:
        out += fields[:4] + [0xFF]
        fields = fields[4:]
    return reply(ident, out + fields + [0] * (4 - len(fields)) + [len(fields)])


class Box:
    def __init__(self):
        self.buf = bytearray()
        self.lin20 = False

    def feed(self, chunk):
        """Takes bytes from the PC and returns the box's answers to the frames they complete."""
        self.buf += chunk
        out = b""
        while True:
            start = self.buf.find(b"LINCB")
            if start < 0:
                del self.buf[:-4]
                return out
            del self.buf[:start]
            frame = self.buf
            if len(frame) < 6:
                return out
            ident = frame[5]
            if ident < 64:
                if len(frame) < 8:
                    return out
                length = frame[6] * 256 + frame[7]
                head = 8
            else:
                length = COMMAND_LENGTHS.get(ident, 0)
                head = 6
            end = head + length
            if len(frame) < end + 2:
                return out
            data = bytes(frame[head:end])
            ck = sum(frame[:end]) % 256
            good = frame[end] == ck and frame[end + 1] == 255 - ck
            del self.buf[:end + 2]
            out += self.answer(ident, data, good)

    def answer(self, ident, data, good):
        if not good:
            return reply(0x82, [BAD_CHECKSUM, 0, ident])
        if ident < 64:
            return reply(0x82, [OK, 0, ident]) + bus_frame(ident, data, self.lin20)
        if ident not in COMMAND_LENGTHS:
            return reply(0x82, [INVALID_COMMAND, 0, ident])
        if ident == 132:
            return reply(0x81, [REVISION])
        if ident == 148:
            self.lin20 = data[0] == 1
        return reply(0x82, [OK, 0, ident])


def main():
    name = sys.argv[1] if len(sys.argv) > 1 else "COM3"
    master, slave = pty.openpty()
    tty.setraw(slave)
    if os.path.lexists(name):
        os.remove(name)
    os.symlink(os.ttyname(slave), name)

    def end(*_):
        os.close(master)
        os.close(slave)
        if os.path.islink(name):
            os.remove(name)
        sys.exit(0)

    signal.signal(signal.SIGTERM, end)
    signal.signal(signal.SIGINT, end)
    print("LIN box stand-in on " + name, flush=True)
    box = Box()
    while True:
        answer = box.feed(os.read(master, 4096))
        if answer:
            os.write(master, answer)


if __name__ == "__main__":
    main()
