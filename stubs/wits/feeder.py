#!/usr/bin/env python3
"""Stand-in for a drilling rig's WITS serial output, the far end of the port PelleDex polls.

Run by socat on the other side of a pseudo-terminal (see rig.sh). Each time the program's prompt
("&&", "0111-9999", "!!") arrives on stdin, the next records of the input file go out on stdout as
WITS level-0 records: "&&", one line per item (4-digit item code followed by its value), "!!",
every line ending CR LF. The input file is plain text: its first line names the WITS item codes of
the columns (e.g. 0108 0110 0113 0139 0140), each further line is one record; '#' starts a comment.
Usage: feeder.py INPUT [RECORDS_PER_PROMPT (default 5)]
"""
import os
import sys


def read_records(path):
    lines = [l.split('#')[0].split() for l in open(path)]
    lines = [l for l in lines if l]
    codes = lines[0]
    return [''.join(c + v + '\r\n' for c, v in zip(codes, l)) for l in lines[1:]]


def main():
    records = read_records(sys.argv[1])
    per_prompt = int(sys.argv[2]) if len(sys.argv) > 2 else 5
    sent = 0
    incoming = b''
    while True:
        data = os.read(0, 4096)
        if not data:
            return
        incoming += data
        while b'!!' in incoming:
            incoming = incoming.split(b'!!', 1)[1]
            batch = records[sent:sent + per_prompt]
            if not batch:
                sys.stderr.write('wits rig: prompt answered with nothing, input used up\n')
                continue
            os.write(1, ''.join('&&\r\n' + r + '!!\r\n' for r in batch).encode('ascii'))
            sent += len(batch)
            sys.stderr.write('wits rig: prompt answered with records %d-%d of %d\n' % (sent - len(batch) + 1, sent, len(records)))


if __name__ == '__main__':
    main()
