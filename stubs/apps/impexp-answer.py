#!/usr/bin/env python3
"""Stands in for the external inventory system behind the import/export link, which this machine
lacks.  The Watch window's "Get Status" writes DBPATH/ImpExp/KEY.alk and waits up to 30 seconds for
DBPATH/ImpExp/KEY.TXT; this program answers each such request from a stock file and removes it.

    impexp-answer.py DBPATH STOCKFILE [--once]

STOCKFILE is tab-separated text: the first line names the columns, the first column is the part
number, then one line per part, e.g.

    P/N         On hand   On order   Due
    AB-1000-A   12        5          2025-07-01

The reply holds one line "column: value" per column of the part's line (matched without regard to
case), or "No stock record for KEY." when the part is not listed.  The stock file is read anew for
every request.  Without --once it keeps polling every half second until stopped.
"""
import glob
import os
import sys
import time


def find_dir(base, name):
    for entry in os.listdir(base):
        if entry.lower() == name.lower() and os.path.isdir(os.path.join(base, entry)):
            return os.path.join(base, entry)
    path = os.path.join(base, name)
    os.makedirs(path, exist_ok=True)
    return path


def answer(key, stockfile):
    with open(stockfile, encoding='utf-8-sig') as f:
        rows = [line.rstrip('\r\n').split('\t') for line in f if line.strip()]
    if rows:
        heads = rows[0]
        for row in rows[1:]:
            if row[0].strip().upper() == key.upper():
                return ['%s: %s' % (heads[i].strip(), row[i].strip()) for i in range(1, min(len(heads), len(row)))]
    return ['No stock record for %s.' % key]


def serve(impexp, stockfile):
    done = 0
    for req in glob.glob(os.path.join(impexp, '*.alk')) + glob.glob(os.path.join(impexp, '*.ALK')):
        key = os.path.splitext(os.path.basename(req))[0]
        reply = os.path.join(impexp, key + '.TXT')
        with open(reply + '.tmp', 'w', encoding='utf-8') as f:
            f.write('\r\n'.join(answer(key, stockfile)) + '\r\n')
        os.replace(reply + '.tmp', reply)
        os.remove(req)
        done += 1
    return done


def main():
    args = [a for a in sys.argv[1:] if a != '--once']
    if len(args) != 2:
        sys.stderr.write(__doc__)
        return 2
    impexp = find_dir(args[0], 'ImpExp')
    if '--once' in sys.argv:
        serve(impexp, args[1])
        return 0
    while True:
        serve(impexp, args[1])
        time.sleep(0.5)


if __name__ == '__main__':
    sys.exit(main())
