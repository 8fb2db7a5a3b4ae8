#!/usr/bin/env python3
"""STAND-IN for the device: the data loggers and remote controllers that the program configures
are not rebuilt. This plain script simulates modules that answer the Zaldedor protocol from their
own state: a 64 KB register memory (template defaults from bin/<Model>/<Model>.rgt, then the
SystemInfo block), a clock, records and a log.

Transports:
  serial lines: one pseudo-terminal per --com line (several stations on one line) and per --usb
      module, reached through a symlink <devdir>/COMn or <devdir>/USBn; the port names go into the
      Mono registry folder (--registry) that bpGarveFen.CreateCOMPortList reads.
  LAN: UDP port 8888; module k listens on <lan-base> with the last octet raised by k. A datagram
      may start with "*<MAC 12 hex>*" (FFFFFFFFFFFF for all); the module at lan-base also takes
      the frames for the other modules and they answer from their own address. A model's handler
      under (MODEL, 'LAN') is called with (module, address) when its LAN module starts, and one
      under (MODEL, 8889) answers the raw text that comes to that module's UDP port 8889.

Commands: RREG, WREG and REST here; the command sets of each model live in stubs/device_*.py,
loaded at start, each with a register(commands) function adding handler(module, args) -> reply
(a str, or a list of str sent one after another) under 'CMD', or under ('MODEL', 'CMD') for a
model's own form of a command.

  python3 stubs/device.py --devdir /tmp/garvefen --registry /tmp/garvefen/reg \
      --com CL32:1,XY99:2 --usb CL32 --lan CL32 --lan RC34
A model may carry its firmware: XY99@2.10.05. A model without a template starts with zeroes.
"""
import argparse
import datetime
import glob
import importlib.util
import os
import pty
import select
import socket
import sqlite3
import sys
import threading
import time
import tty

HERE = os.path.dirname(os.path.abspath(__file__))
COMMANDS = {}
LOCK = threading.Lock()


def checksum(data):
    """The byte that makes the sum of data and itself 0 modulo 256."""
    return (256 - sum(data) % 256) % 256


class Module:
    """One simulated module: registers, clock, records and log."""

    def __init__(self, model, fw, index, bin_dir, station=1):
        self.model = model
        self.station = station
        self.index = index
        self.mem = bytearray(65536)
        self.clock_offset = 0.0
        self.records = []
        self.log = []
        self.state = {}
        self.booting_until = 0.0
        self.on_reboot = None
        self.address = None
        self.load_template(os.path.join(bin_dir, model, model + '.rgt'))
        self.set_text(0, 12, model)
        self.set_text(12, 8, fw)
        self.set_text(20, 6, '1.0')
        self.set_text(26, 8, 'S%07d' % index)
        self.mem[34:40] = bytes([0x00, 0x1A, 0x2B, 0x00, 0x00, index & 0xFF])
        self.set_text(42, 22, '%s-%d' % (model, index))

    def load_template(self, path):
        if not os.path.exists(path):
            return
        con = sqlite3.connect(path)
        for addr, length, value in con.execute(
                'SELECT Reg_FromAddr, Reg_ByteLength, Reg_Value FROM Reg_AddrMap'):
            data = bytes.fromhex((value or '').ljust(length * 2, '0')[:length * 2])
            self.mem[addr:addr + length] = data
        con.close()

    def set_text(self, addr, length, text):
        self.mem[addr:addr + length] = text.encode('ascii')[:length].ljust(length, b'\0')

    @property
    def mac(self):
        return self.mem[34:40].hex().upper()

    def now(self):
        return datetime.datetime.now() + datetime.timedelta(seconds=self.clock_offset)

    def set_clock(self, when):
        self.clock_offset = (when - datetime.datetime.now()).total_seconds()


def reg_reply(data):
    return 'REG>' + data.hex().upper() + '%02X' % checksum(data) + '\r'


def cmd_rreg(module, args):
    addr, length = int(args[0:4], 16), int(args[4:8], 16)
    return reg_reply(bytes(module.mem[addr:addr + length]))


def cmd_wreg(module, args):
    addr, length = int(args[0:4], 16), int(args[4:8], 16)
    data = bytes.fromhex(args[8:8 + length * 2])
    check = int(args[8 + length * 2:10 + length * 2], 16)
    if len(data) != length:
        return 'ERR=4\r'
    if (sum(addr.to_bytes(2, 'little') + length.to_bytes(2, 'little') + data) + check) % 256:
        return 'ERR=5\r'
    module.mem[addr:addr + length] = data
    return 'REG>OK\r'


def cmd_rest(module, args):
    """Reboot: answers, then keeps silent for two seconds; registers, clock and records stay."""
    module.booting_until = time.time() + 2
    if module.on_reboot:
        threading.Timer(0.3, module.on_reboot).start()
    return 'REST>OK\r'


COMMANDS.update(RREG=cmd_rreg, WREG=cmd_wreg, REST=cmd_rest)


def handle(module, frame):
    """Answers one '#ss<CMD><args>' frame; None when the module does not answer."""
    if len(frame) < 7 or frame[0] != '#':
        return None
    try:
        station = int(frame[1:3], 16)
    except ValueError:
        return None
    if station not in (module.station, 0xFF) or time.time() < module.booting_until:
        return None
    handler = COMMANDS.get((module.model, frame[3:7])) or COMMANDS.get(frame[3:7])
    if handler is None:
        return 'ERR=1\r'
    with LOCK:
        try:
            reply = handler(module, frame[7:])
        except (ValueError, IndexError):
            return 'ERR=3\r'
    return reply


def replies(reply):
    if reply is None:
        return []
    if isinstance(reply, (str, bytes)):
        reply = [reply]
    return [r.encode('latin-1') if isinstance(r, str) else r for r in reply]


class SerialLine(threading.Thread):
    """A pseudo-terminal with one or more modules on it, reached through a symlink."""

    def __init__(self, link, modules, usb=False):
        super().__init__(daemon=True)
        self.link = link
        self.modules = modules
        self.open_pty()
        if usb:
            modules[0].on_reboot = self.drop

    def open_pty(self):
        self.master, self.slave = pty.openpty()
        tty.setraw(self.slave)
        if os.path.lexists(self.link):
            os.unlink(self.link)
        os.symlink(os.ttyname(self.slave), self.link)

    def drop(self):
        """A USB module's port goes away while it reboots and comes back as a new device."""
        old = (self.master, self.slave)
        self.open_pty()
        for fd in old:
            os.close(fd)

    def run(self):
        buf = b''
        while True:
            master = self.master
            try:
                ready, _, _ = select.select([master], [], [], 0.2)
                if not ready:
                    continue
                chunk = os.read(master, 4096)
            except OSError:
                buf = b''
                time.sleep(0.1)
                continue
            buf += chunk
            while b'\r' in buf:
                frame, buf = buf.split(b'\r', 1)
                start = frame.rfind(b'#')
                if start < 0:
                    continue
                text = frame[start:].decode('latin-1')
                for module in self.modules:
                    for data in replies(handle(module, text)):
                        os.write(master, data)
                        time.sleep(0.02)


class LanModule(threading.Thread):
    """The UDP socket of one LAN module (the first also takes frames for the others)."""

    def __init__(self, module, address, hub):
        super().__init__(daemon=True)
        self.module = module
        self.address = address
        self.hub = hub
        self.sock = socket.socket(socket.AF_INET, socket.SOCK_DGRAM)
        self.sock.setsockopt(socket.SOL_SOCKET, socket.SO_REUSEADDR, 1)
        self.sock.bind((address, 8888))
        module.address = address
        if (module.model, 'LAN') in COMMANDS:
            COMMANDS[(module.model, 'LAN')](module, address)
        self.console = None
        if (module.model, 8889) in COMMANDS:
            self.console = socket.socket(socket.AF_INET, socket.SOCK_DGRAM)
            self.console.setsockopt(socket.SOL_SOCKET, socket.SO_REUSEADDR, 1)
            self.console.bind((address, 8889))
            threading.Thread(target=self.serve_console, daemon=True).start()

    def answer(self, text, sender):
        for data in replies(handle(self.module, text)):
            self.sock.sendto(data, sender)
            time.sleep(0.01)

    def serve_console(self):
        """UDP 8889: raw text for the model's console, answered by its handler under (MODEL, 8889)."""
        while True:
            datagram, sender = self.console.recvfrom(65536)
            with LOCK:
                reply = COMMANDS[(self.module.model, 8889)](self.module, datagram.decode('latin-1'))
            for data in replies(reply):
                self.console.sendto(data, sender)
                time.sleep(0.01)

    def run(self):
        while True:
            datagram, sender = self.sock.recvfrom(65536)
            text = datagram.decode('latin-1')
            if text.startswith('*') and text.find('*', 1) == 13:
                mac, text = text[1:13].upper(), text[14:]
                targets = [m for m in self.hub if mac in ('FFFFFFFFFFFF', m.module.mac)]
                if self is not self.hub[0]:
                    targets = [t for t in targets if t is self]
            else:
                targets = [self]
            for target in targets:
                target.answer(text.rstrip('\r\0'), sender)


def model_firmware(bin_dir, model):
    """The firmware of a model's first HW_Model row, its masked digits read as 0."""
    try:
        con = sqlite3.connect(os.path.join(bin_dir, 'garvefen.cnf'))
        row = con.execute('SELECT Model_Version FROM HW_Model WHERE Model_Name = ? ORDER BY Model_ID',
                          (model,)).fetchone()
        con.close()
        if row:
            return row[0].replace('X', '0')
    except sqlite3.Error:
        pass
    return '1.00.00'


def write_registry(registry, com_links, usb_links):
    """The Mono registry keys that list the serial ports, USB ones with their device name."""
    def values(path, items):
        os.makedirs(path, exist_ok=True)
        with open(os.path.join(path, 'values.xml'), 'w') as f:
            f.write('<values>\n')
            for name, value in items:
                f.write('<value name="%s"\ntype="string">%s</value>\n' % (name, value))
            f.write('</values>\n')
    machine = os.path.join(registry, 'LocalMachine')
    ports = [('\\Device\\Serial%d' % i, link) for i, link in enumerate(com_links)]
    ports += [('\\Device\\USBSER%03d' % i, link) for i, link in enumerate(usb_links)]
    values(os.path.join(machine, 'hardware', 'devicemap', 'serialcomm'), ports)
    usb = os.path.join(machine, 'system', 'currentcontrolset', 'enum', 'usb', 'vid_0000&pid_3210')
    for i, link in enumerate(usb_links):
        values(os.path.join(usb, 'usb%d' % (i + 1), 'device parameters'), [('PortName', link)])


def load_command_sets():
    for path in sorted(glob.glob(os.path.join(HERE, 'device_*.py'))):
        spec = importlib.util.spec_from_file_location(os.path.basename(path)[:-3], path)
        extra = importlib.util.module_from_spec(spec)
        spec.loader.exec_module(extra)
        extra.register(COMMANDS)


def main():
    parser = argparse.ArgumentParser(description=__doc__, formatter_class=argparse.RawDescriptionHelpFormatter)
    parser.add_argument('--bin', default=os.path.join(HERE, '..', 'bin'))
    parser.add_argument('--devdir', default='/tmp/garvefen')
    parser.add_argument('--registry')
    parser.add_argument('--lan-base', default='127.0.0.1')
    parser.add_argument('--com', action='append', default=[], help='MODEL[:station],... one serial line')
    parser.add_argument('--usb', action='append', default=[], help='MODEL of one USB module')
    parser.add_argument('--lan', action='append', default=[], help='MODEL of one LAN module')
    args = parser.parse_args()
    load_command_sets()
    os.makedirs(args.devdir, exist_ok=True)
    counter = iter(range(1, 256))

    def make(spec, station=1):
        model, _, fw = spec.partition('@')
        return Module(model, fw or model_firmware(args.bin, model), next(counter), args.bin, station)

    lines, com_links, usb_links = [], [], []
    for n, spec in enumerate(args.com, 1):
        modules = []
        for item in spec.split(','):
            model, _, station = item.partition(':')
            modules.append(make(model, int(station or 1)))
        com_links.append(os.path.join(args.devdir, 'COM%d' % n))
        lines.append(SerialLine(com_links[-1], modules))
    for n, spec in enumerate(args.usb, 1):
        usb_links.append(os.path.join(args.devdir, 'USB%d' % n))
        lines.append(SerialLine(usb_links[-1], [make(spec)], usb=True))
    hub = []
    base = args.lan_base.rsplit('.', 1)
    for k, spec in enumerate(args.lan):
        hub.append(LanModule(make(spec), '%s.%d' % (base[0], int(base[1]) + k), hub))
    if args.registry:
        write_registry(args.registry, com_links, usb_links)
    for thread in lines + hub:
        thread.start()
    for line in lines:
        print('%s: %s' % (line.link, ', '.join('%s@%d' % (m.model, m.station) for m in line.modules)))
    for lan in hub:
        print('LAN %s: %s %s' % (lan.address, lan.module.model, lan.module.mac))
    sys.stdout.flush()
    while True:
        time.sleep(3600)


if __name__ == '__main__':
    main()
