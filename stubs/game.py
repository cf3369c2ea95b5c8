#!/usr/bin/env python3
"""Stand-in for the game's folder, which can't be had here. Writes Config.ini beside the built exe
and the six archives, each holding portraits 0-4 at the byte positions that src/GRP.vb computes
(with PK=0), each portrait a picture that differs by index.
Usage: python3 stubs/game.py EXE_DIR [GAME_DIR]   (GAME_DIR defaults to EXE_DIR/game)"""
import os, re, sys

exe = os.path.abspath(sys.argv[1])
game = os.path.abspath(sys.argv[2] if len(sys.argv) > 2 else os.path.join(exe, "game"))
docs = os.path.join(game, "MyDoc")
grp = open(os.path.join(os.path.dirname(os.path.abspath(__file__)), "..", "src", "GRP.vb"), encoding="utf-8").read()
edited = re.search(r'"MyDocPath"\) & "\\(.*)\\EDIT_KAO_L\.n13"', grp).group(1).replace("\\", "/")


def picture(n, index):
    # 32-bit BGRA rows, bottom row first as in a bitmap: blue grows to the right, green downwards,
    # and red with the index.
    return b"".join(bytes((x * 256 // n, y * 256 // n, 60 * index % 256, 255))
                    for y in reversed(range(n)) for x in range(n))


def archive(path, start, n, count=5):
    os.makedirs(os.path.dirname(path), exist_ok=True)
    with open(path, "wb") as f:
        for index in range(count):
            f.seek(start - 1 + (n * n * 4 + 64) * index)  # GRP's positions are 1-based
            f.write(picture(n, index))


for letter, n in (("L", 256), ("M", 128), ("S", 64)):
    archive(os.path.join(game, "Grp", "KAO_%s.n13" % letter), 31927, n)
    archive(os.path.join(docs, edited, "EDIT_KAO_%s.n13" % letter), 22093, n)
with open(os.path.join(exe, "Config.ini"), "w") as f:
    f.write("[GameInfo]\r\nPath=%s\r\nMyDocPath=%s\r\nPK=0\r\n" % (game, docs))
