#!/usr/bin/python3
"""Stand-in for the document scanner's client.

After a scan the client leaves the image as Documents/Temp/<name>.png under the site, where the page's
GetScannedFile finds it. This writes a blank white placeholder PNG under the name the page shows.
Usage: scanner.py NAME [SITE_FOLDER]
"""
import os
import struct
import sys
import zlib


def png(width, height):
    def chunk(kind, data):
        return struct.pack(">I", len(data)) + kind + data + struct.pack(">I", zlib.crc32(kind + data))
    rows = b"".join(b"\x00" + b"\xff" * (width * 3) for _ in range(height))
    header = struct.pack(">IIBBBBB", width, height, 8, 2, 0, 0, 0)
    return b"\x89PNG\r\n\x1a\n" + chunk(b"IHDR", header) + chunk(b"IDAT", zlib.compress(rows)) + chunk(b"IEND", b"")


def main():
    name = sys.argv[1]
    site = sys.argv[2] if len(sys.argv) > 2 else os.path.join(os.path.dirname(os.path.abspath(__file__)), "..", "src")
    folder = os.path.join(site, "Documents", "Temp")
    os.makedirs(folder, exist_ok=True)
    with open(os.path.join(folder, name + ".png"), "wb") as out:
        out.write(png(850, 1100))
    print(os.path.join(folder, name + ".png"))


if __name__ == "__main__":
    main()
