#!/usr/bin/env python3
"""Stands in for the Windows document programs that CONFIG\\DOCS.CFG names (CAD system, word
processor, viewer), which this machine lacks.

    docapp.py edit|view PATH

PATH is the document file or folder the program hands over (Windows form, e.g. /db/DOCS\\AB\\AB-1.TXT,
with or without quotes; the folder names are matched without regard to case).  Each call is
recorded as a line "time<TAB>edit|view<TAB>path" in $DOCAPP_LOG (default ~/docapp.log).  With a
display (and DOCAPP_NOWINDOW unset) a window shows the document: a text file can be changed and
saved in edit mode; a folder shows its files.  The wrappers docedit and docview beside this file
are what DOCS.CFG points at.
"""
import datetime
import os
import sys


def resolve(path):
    path = path.strip().strip('"').replace('\\', '/')
    if os.path.exists(path):
        return path
    parts = path.split('/')
    cur = '/' if path.startswith('/') else '.'
    for i, part in enumerate(parts):
        if part in ('', '.'):
            continue
        nxt = os.path.join(cur, part)
        if not os.path.exists(nxt) and os.path.isdir(cur):
            for name in os.listdir(cur):
                if name.lower() == part.lower():
                    nxt = os.path.join(cur, name)
                    break
        cur = nxt
    return cur


def read_text(path):
    with open(path, 'rb') as f:
        data = f.read()
    for enc in ('utf-16', 'utf-8-sig') if data[:2] in (b'\xff\xfe', b'\xfe\xff') else ('utf-8-sig', 'latin-1'):
        try:
            return data.decode(enc), enc
        except UnicodeDecodeError:
            pass
    return None, None


def show(mode, path):
    import tkinter as tk
    root = tk.Tk()
    root.title('%s: %s' % (mode, path))
    bar = tk.Frame(root)
    bar.pack(side='bottom', fill='x')
    text = tk.Text(root, width=80, height=20)
    text.pack(fill='both', expand=True)
    enc = None
    if os.path.isdir(path):
        text.insert('end', '\n'.join(sorted(os.listdir(path))))
    elif os.path.isfile(path):
        content, enc = read_text(path)
        if content is None or '\x00' in content:
            text.insert('end', '(%d bytes)' % os.path.getsize(path))
            enc = None
        else:
            text.insert('end', content)
    else:
        text.insert('end', 'File not found.')
    if mode == 'edit' and enc:
        def save():
            with open(path, 'w', encoding=enc, newline='') as f:
                f.write(text.get('1.0', 'end-1c'))
        tk.Button(bar, text='Save', command=save).pack(side='left')
    else:
        text.configure(state='disabled')
    tk.Button(bar, text='Close', command=root.destroy).pack(side='left')
    root.mainloop()


def main():
    if len(sys.argv) < 3 or sys.argv[1] not in ('edit', 'view'):
        sys.stderr.write(__doc__)
        return 2
    mode = sys.argv[1]
    path = resolve(' '.join(sys.argv[2:]))
    log = os.environ.get('DOCAPP_LOG', os.path.expanduser('~/docapp.log'))
    with open(log, 'a', encoding='utf-8') as f:
        f.write('%s\t%s\t%s\n' % (datetime.datetime.now().isoformat(timespec='seconds'), mode, path))
    if os.environ.get('DISPLAY') and not os.environ.get('DOCAPP_NOWINDOW'):
        try:
            show(mode, path)
        except ImportError:
            pass
    return 0


if __name__ == '__main__':
    sys.exit(main())
