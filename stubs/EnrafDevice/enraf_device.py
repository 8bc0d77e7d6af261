#!/usr/bin/env python3
"""Stand-in for an Enraf CIU and its gauges on a serial line.

It plays one CIU and a few gauges on a pseudo-terminal linked where the program looks for serial
ports (default /dev/ttyUSB0). It reads request frames (STX, CIU digit, two-digit gauge address,
'B', record character, optional Z code, ETX, then the XOR of the 7-bit bytes after STX) and answers
in the same layout, the value computed from a simulated tank; a Z request repeats its code before
the value. A CIU request (a letter after the CIU digit) gets a CIU answer. Requests for another
CIU, an unknown gauge, an unknown record or Z code, or with a bad checksum get no answer.

Settings: --ciu ADDRESS, --gauges 1,2,3, --link PATH, --delay SECONDS.
"""
import argparse
import math
import os
import select
import time
import tty

STX, ETX = 2, 3


def bcc(data):
    code = 0
    for byte in data:
        code ^= byte & 0x7F
    return code


def frame(body):
    """STX, the body, ETX and the checksum over everything after STX."""
    data = body.encode("ascii") + bytes([ETX])
    return bytes([STX]) + data + bytes([bcc(data)])


class Tank:
    """A slowly filling and emptying tank under one gauge."""

    def __init__(self, address):
        self.address = address

    def level(self):
        return 5000.0 + 100.0 * self.address + 800.0 * math.sin(time.time() / 60.0 + self.address)

    def temperature(self):
        return 18.0 + self.address + 0.5 * math.sin(time.time() / 90.0)

    def water(self):
        return 40.0 + 2.0 * self.address

    def density(self):
        return 820.0 + self.address

    def pressure(self):
        return 101.3 + 0.01 * self.level()

    def record(self, record):
        values = {
            "A": "%+08.1f" % self.level(),
            "B": "%+08.1f%+06.1f" % (self.level(), self.temperature()),
            "C": "%+06.1f" % self.temperature(),
            "D": "%+07.1f" % self.water(),
            "E": "%+07.1f" % self.density(),
            "F": "%+07.2f" % self.pressure(),
            "L": "%+08.1f" % self.level(),
            "M": "%+06.1f" % self.temperature(),
        }
        return values.get(record)

    def z_code(self, code):
        values = {
            "3A": "%+08.1f" % self.level(),
            "CE": "%+06.1f" % self.temperature(),
            "MY": "%+07.1f" % self.density(),
            "P1": "%+07.2f" % self.pressure(),
            "P2": "%+07.2f" % (self.pressure() + 1),
            "P3": "%+07.2f" % (self.pressure() + 2),
            "P7": "%+07.2f" % (self.pressure() + 3),
        }
        return values.get(code)


class Ciu:
    def __init__(self, address, gauges):
        self.address = str(address)
        self.tanks = {g: Tank(g) for g in gauges}

    def answer(self, request):
        """The answer frame to one request frame, or None."""
        if len(request) < 5 or request[0] != STX or request[-2] != ETX or bcc(request[1:-1]) != request[-1]:
            return None
        text = request[1:-2].decode("ascii", "replace")
        if not text.startswith(self.address):
            return None
        rest = text[len(self.address):]
        if rest[:1].isalpha():
            return frame(self.address + rest + "".join("%02d" % g for g in sorted(self.tanks)))
        if len(rest) < 4 or not rest[:2].isdigit() or rest[2] != "B":
            return None
        tank = self.tanks.get(int(rest[:2]))
        if tank is None:
            return None
        record = rest[3]
        if record == "Z":
            code = rest[4:6]
            value = tank.z_code(code)
            return None if value is None else frame(self.address + rest[:4] + code + value)
        value = tank.record(record)
        return None if value is None else frame(self.address + rest[:4] + value)


def frames(buffer):
    """Splits complete frames (STX .. ETX, checksum) off the buffer."""
    found = []
    while True:
        start = buffer.find(bytes([STX]))
        if start < 0:
            return found, bytearray()
        end = buffer.find(bytes([ETX]), start)
        if end < 0 or end + 1 >= len(buffer):
            return found, buffer[start:]
        found.append(bytes(buffer[start:end + 2]))
        buffer = buffer[end + 2:]


def main():
    parser = argparse.ArgumentParser(description=__doc__.splitlines()[0])
    parser.add_argument("--ciu", type=int, default=0)
    parser.add_argument("--gauges", default="1,2,3")
    parser.add_argument("--link", default="/dev/ttyUSB0")
    parser.add_argument("--delay", type=float, default=0.05)
    args = parser.parse_args()
    ciu = Ciu(args.ciu, [int(g) for g in args.gauges.split(",") if g.strip()])

    master, slave = os.openpty()
    tty.setraw(slave)
    if os.path.lexists(args.link):
        os.remove(args.link)
    os.symlink(os.ttyname(slave), args.link)
    print("CIU %s with gauges %s on %s" % (args.ciu, args.gauges, args.link), flush=True)
    buffer = bytearray()
    try:
        while True:
            select.select([master], [], [])
            buffer += os.read(master, 1024)
            requests, buffer = frames(buffer)
            for request in requests:
                reply = ciu.answer(request)
                print("%r -> %r" % (request, reply), flush=True)
                if reply:
                    time.sleep(args.delay)
                    os.write(master, reply)
    finally:
        os.remove(args.link)


if __name__ == "__main__":
    main()
