#!/usr/bin/env python3
"""Stand-in for the exchange (the PBX: Tekna / Selenia 824 models) on the serial line Comm824.vb drives.

Start it before the program (it runs until killed and removes its link on exit):
    python3 stubs/exchange/exchange.py --dir 002_SyviZo/src/bin/Debug/net48 --port 1 --memory /tmp/pbx.mem
It makes a pseudo-terminal, links it as <dir>/COM<port> and answers Comm824's protocol from the memory
image file (--memory, else $SYVIZO_EXCHANGE_MEMORY, else <dir>/exchange.mem, the USB module stand-in's
default too; created filled with 0xFF when missing, at least 65536 bytes; page p = bytes p*256..p*256+255).
With --loopback it is a looped cable instead (every byte comes back), for frmCentral's "Test LB"; with
--idle it is an exchange not in programming mode (nothing dialled): it answers nothing, so the program
runs into its time-outs and shows its communication error.

Protocol (Comm824.vb, one byte at a time, each command character echoed):
    lg<pppp>  read page:  echo, ACK, 256 bytes in address order, sum of the bytes mod 256
    eg<pppp>  write page: echo, ACK; then 256 bytes + sum (not echoed) -> ACK, or NAK on a bad sum
    le0000    date/time:  echo, ACK, 7 BCD bytes: second, minute, hour, day, month, weekday (Sunday 1), year
    le0001    "update the RAM" after a send: echo, ACK
    eh<7 BCD bytes><sum>  set date/time: each of the 9 echoed, then ACK (NAK on a bad sum or date)
Anything else gets NAK. A command left half-way for a second is dropped.
"""
import argparse, datetime, os, signal, sys, time, tty

ACK, NAK = b'\x06', b'\x15'
HEX = b'0123456789abcdefABCDEF'


def bcd(n):
    return (n // 10) * 16 + n % 10


def unbcd(b):
    return (b >> 4) * 10 + (b & 15)


class Exchange:
    def __init__(self, memory):
        self.fd = os.open(memory, os.O_RDWR | os.O_CREAT, 0o644)
        size = os.fstat(self.fd).st_size
        if size < 65536:
            os.pwrite(self.fd, b'\xff' * (65536 - size), size)
        self.offset = datetime.timedelta()   # exchange clock = host clock + offset
        self.reset()

    def reset(self):
        self.cmd, self.data = b'', b''

    def read_page(self, page):
        data = os.pread(self.fd, 256, page * 256)
        return data + b'\xff' * (256 - len(data))

    def write_page(self, page, data):
        os.pwrite(self.fd, data, page * 256)

    def clock(self):
        t = datetime.datetime.now() + self.offset
        return bytes(bcd(x) for x in (t.second, t.minute, t.hour, t.day, t.month,
                                      t.isoweekday() % 7 + 1, t.year % 100))

    def set_clock(self, f):
        s, mi, h, d, mo, _, y = (unbcd(b) for b in f)
        self.offset = datetime.datetime(2000 + y, mo, d, h, mi, s) - datetime.datetime.now()

    def feed(self, b):
        """One byte from the program; returns the bytes to send back."""
        c = self.cmd
        if c[:2] == b'eg' and len(c) == 6:           # page data after the write command
            self.data += b
            if len(self.data) < 257:
                return b''
            page, data, check = int(c[2:], 16), self.data[:256], self.data[256]
            self.reset()
            if sum(data) % 256 != check:
                log('eg%04x bad check byte' % page)
                return NAK
            self.write_page(page, data)
            log('eg%04x written' % page)
            return ACK
        if c == b'eh' and len(self.data) == 7:       # check byte after the date and time
            data = self.data
            self.reset()
            try:
                if sum(data) % 256 != b[0]:
                    raise ValueError('bad check byte')
                self.set_clock(data)
            except ValueError as e:
                log('eh %s: %s' % (data.hex(), e))
                return NAK
            log('eh clock set to %s' % (datetime.datetime.now() + self.offset).strftime('%d/%m/%y %H:%M:%S'))
            return ACK
        if c == b'eh':
            self.data += b
            return b
        c += b
        if c in (b'l', b'e', b'lg', b'le', b'eg', b'eh') or (
                len(c) in (3, 4, 5) and c[:2] in (b'lg', b'le', b'eg') and b in HEX):
            self.cmd = c
            return b
        if len(c) == 6 and c[:2] in (b'lg', b'le', b'eg') and b in HEX:
            self.cmd = c
            arg = int(c[2:], 16)
            if c[:2] == b'lg':
                self.reset()
                data = self.read_page(arg)
                log('lg%04x read' % arg)
                return b + ACK + data + bytes([sum(data) % 256])
            if c[:2] == b'eg':
                return b + ACK
            self.reset()
            if arg == 0:
                log('le0000 date/time')
                return b + ACK + self.clock()
            if arg == 1:
                log('le0001 update')
                return b + ACK
            return b + NAK
        self.reset()
        return NAK


def log(msg):
    print('exchange: ' + msg, file=sys.stderr, flush=True)


def main():
    ap = argparse.ArgumentParser(description='serial exchange stand-in')
    ap.add_argument('--dir', required=True, help="the program's folder")
    ap.add_argument('--port', type=int, default=1, help='n of COM<n>')
    ap.add_argument('--memory', help='memory image file (default $SYVIZO_EXCHANGE_MEMORY, else <dir>/exchange.mem)')
    ap.add_argument('--loopback', action='store_true', help='echo every byte (looped cable)')
    ap.add_argument('--idle', action='store_true', help='answer nothing (not in programming mode)')
    a = ap.parse_args()
    a.memory = a.memory or os.environ.get('SYVIZO_EXCHANGE_MEMORY') or os.path.join(a.dir, 'exchange.mem')

    master, slave = os.openpty()          # the slave stays open here, so the master never hangs up
    tty.setraw(slave)
    link = os.path.join(a.dir, 'COM%d' % a.port)
    if os.path.islink(link):
        os.unlink(link)
    os.symlink(os.ttyname(slave), link)

    def quit(*_):
        if os.path.islink(link) and os.readlink(link) == os.ttyname(slave):
            os.unlink(link)
        sys.exit(0)
    signal.signal(signal.SIGTERM, quit)
    signal.signal(signal.SIGINT, quit)
    signal.signal(signal.SIGHUP, quit)

    ex = None if a.loopback or a.idle else Exchange(a.memory)
    log('%s -> %s (%s)' % (link, os.ttyname(slave), 'loopback' if a.loopback else 'idle' if a.idle else a.memory))
    last = time.monotonic()
    while True:
        data = os.read(master, 4096)
        if a.idle:
            continue
        if ex is None:
            os.write(master, data)
            continue
        if time.monotonic() - last > 1.0:
            ex.reset()
        last = time.monotonic()
        for i in range(len(data)):
            out = ex.feed(data[i:i + 1])
            if out:
                os.write(master, out)


if __name__ == '__main__':
    main()
