"""STAND-IN for the CL32 data logger's own commands (loaded by stubs/device.py): the inputs and
totalizers, the records and the event log, the modem and its server jobs, the clock and its
calibration, the analog calibration and the calibration access, all answered from the module's
registers (the layout of bin/CL32/CL32.rgt) and its state, in the forms the CL32 plug-in parses.

Registers: digital channel ch at 384 + 64 ch (point 28, type 29, multiply 32), analog channel ch
at 512 + 64 ch (type 29, output range 40/44), calibration at 768 + 32 ch (zeros, then spans), AI
calibration at 1024 (zeros 1-4, spans 1-4), tags at 1120 + 32 n (value, name, ctrl 20, data type
21), network settings at 64..383. An address with bit 15 set (0x8200 + ...) is the same register
with bit 15 cleared. Replies that a module sends over seconds (modem and server jobs) follow the
acknowledgement with pauses on a serial line; on LAN each is its own datagram.
"""
import datetime
import os
import struct
import threading
import time

DIGITAL, ANALOG, CAL, RECORD_ITV, AICAL, TAG = 384, 512, 768, 896, 1024, 1120
NET = dict(apn=(64, 32), host=(152, 32), path=(192, 32), group=(256, 32), key=(288, 16),
           table=(320, 32), device=(352, 32), ntp=(1056, 32))
RANGES_MV = (100.0, 500.0, 1000.0, 2000.0)


def text(module, addr, length):
    return bytes(module.mem[addr:addr + length]).split(b'\0')[0].decode('latin-1').strip()


def f32(module, addr):
    return struct.unpack_from('<f', module.mem, addr)[0]


def put_f32(module, addr, value):
    struct.pack_into('<f', module.mem, addr, value)


def hexs(data):
    return data.hex().upper()


def state(module):
    """The module's inputs, totals, records and log, made on first use."""
    s = module.state
    if 'counts' not in s:
        now = module.now().replace(microsecond=0)
        s.update(ai=[0.25, 0.5, 0.75, 0.4], di=[1.0, 0.0], counts=[1200, 340], battery=98.5,
                 signal=21.0, index=0, log_index=0, access=0, modem=False, tgen=False, rtc_cal=0,
                 recording=True, created=False, uploaded=0, saved=0,
                 log=[(now - datetime.timedelta(hours=2), 'POWER ON'),
                      (now - datetime.timedelta(hours=1), 'RECORD START')])
        interval = struct.unpack_from('<H', module.mem, RECORD_ITV + 4)[0] or 60
        # A record is kept as its time and sample number and sent in the current layout.
        s['records'] = [(now - datetime.timedelta(seconds=interval * k), k) for k in range(12, 0, -1)]
    return s


def add_log(module, event):
    state(module)['log'].append((module.now().replace(microsecond=0), event))


def analog_values(module, shift=0):
    s = module.state
    values = []
    for ch in range(4):
        low, high = f32(module, ANALOG + 64 * ch + 44), f32(module, ANALOG + 64 * ch + 40)
        values.append(low + (high - low) * ((s['ai'][ch] + 0.01 * shift) % 1.0))
    return values


def counter_type(module, n):
    return module.mem[TAG + 32 * n + 21]


def total_bytes(module, n, count):
    """A totalizer as the module sends it: pulses times the input's multiply factor, in the data
    type of its tag (0 UInt32, 1 Single, 2 Double)."""
    value = count * f32(module, DIGITAL + 64 * n + 32)
    kind = counter_type(module, n)
    if kind == 0:
        return struct.pack('<I', int(value) & 0xFFFFFFFF)
    if kind == 1:
        return struct.pack('<f', value)
    return struct.pack('<d', value)


# The tags (0 and 1 the totalizers, 2 the battery, 3 the signal) a model stores in its records,
# by model; a model not listed (CL32) stores all four.
RECORDED_TAGS = {}


def recorded_tags(module):
    return RECORDED_TAGS.get(module.model, lambda module: (0, 1, 2, 3))(module)


def tag_bytes(module, n, shift=0):
    s = state(module)
    if n < 2:
        return total_bytes(module, n, s['counts'][n] + shift)
    return struct.pack('<f', s['battery'] if n == 2 else s['signal'])


def record(module, when, shift):
    s = module.state
    data = struct.pack('<HBBBBB', when.year, when.month, when.day, when.hour, when.minute, when.second)
    data += struct.pack('<4f', *analog_values(module, shift)) + struct.pack('<2f', *s['di'])
    return data + b''.join(tag_bytes(module, n, shift) for n in recorded_tags(module))


def record_size(module):
    return 7 + 24 + sum(len(tag_bytes(module, n)) for n in recorded_tags(module))


def later(module, first, messages, pause=0.3):
    """Answers first now and each of messages after a pause (a job that takes the module time)."""
    line = next((t for t in threading.enumerate() if module in getattr(t, 'modules', ())), None)
    if line is None:
        return [first] + messages

    def run():
        for message in messages:
            time.sleep(pause)
            os.write(line.master, message.encode('latin-1'))
    threading.Thread(target=run, daemon=True).start()
    return first


# --- registers (bit 15 of the address is cleared) ---------------------------------------------
def make_rreg(rreg):
    def cmd(module, args):
        return rreg(module, '%04X' % (int(args[0:4], 16) & 0x7FFF) + args[4:])
    return cmd


def wreg(module, args):
    addr, length = int(args[0:4], 16), int(args[4:8], 16)
    data = bytes.fromhex(args[8:8 + length * 2])
    check = int(args[8 + length * 2:10 + length * 2], 16)
    if len(data) != length:
        return 'ERR=4\r'
    if (sum(addr.to_bytes(2, 'little') + length.to_bytes(2, 'little') + data) + check) % 256:
        return 'ERR=5\r'
    addr &= 0x7FFF
    module.mem[addr:addr + length] = data
    return 'REG>OK\r'


# --- records, inputs, totals ------------------------------------------------------------------
def rnum(module, args):
    s = state(module)
    return 'RNUM>' + hexs(struct.pack('<II', len(s['records']), 65536 // record_size(module))) + '\r'


def bic2(module, args):
    state(module)['records'] = []
    state(module)['index'] = 0
    add_log(module, 'RECORDS CLEARED')
    return 'BIC2>EMPTY\r'


def svcr(module, args):
    state(module)['saved'] += 1
    add_log(module, 'CONFIG SAVED')
    return 'SVCR>OK\r'


def rinp(module, args):
    s = state(module)
    data = struct.pack('<4f', *analog_values(module)) + struct.pack('<2f', *s['di'])
    data += total_bytes(module, 0, s['counts'][0]) + total_bytes(module, 1, s['counts'][1])
    return 'RINP>' + hexs(data + struct.pack('<2f', s['battery'], s['signal'])) + '\r'


def rcty(module, args):
    return 'RCTY>%02X%02X\r' % (counter_type(module, 0), record_size(module) - 3)


def wcty(module, args):
    kind = int(args[0:2], 16)
    if kind > 2:
        return 'WCTY>ERROR\r'
    for n in (0, 1):
        module.mem[TAG + 32 * n + 21] = kind
    return 'WCTY>OK\r'


def wtot(module, args):
    n = int(args[0:2], 16)
    if n > 1:
        return 'WTOT>ERROR\r'
    state(module)['counts'][n] = struct.unpack('<I', bytes.fromhex(args[2:10]))[0]
    add_log(module, 'TOTAL %d SET' % (n + 1))
    return 'WTOT>OK\r'


def binm(module, args):
    s = state(module)
    index = struct.unpack('<I', bytes.fromhex(args[0:8]))[0]
    if index > len(s['records']):
        return 'BINM>ERROR\r'
    s['index'] = index
    return 'BINM>OK\r'


def rre2(module, args):
    """Raw records from the read index, without framing."""
    s = state(module)
    count = int(args[0:4], 16)
    chunk = s['records'][s['index']:s['index'] + count]
    s['index'] += len(chunk)
    return b''.join(record(module, when, k) for when, k in chunk).decode('latin-1')


def crec(module, args):
    state(module)['recording'] = args[0:2] == '01'
    return 'CREC>OK\r'


# --- event log --------------------------------------------------------------------------------
def lgnm(module, args):
    return 'LGNM>' + hexs(struct.pack('<II', len(state(module)['log']), 0)) + '\r'


def logm(module, args):
    s = state(module)
    index = struct.unpack('<I', bytes.fromhex(args[0:8]))[0]
    if index > len(s['log']):
        return 'LOGM>ERROR\r'
    s['log_index'] = index
    return 'LOGM>OK\r'


def rlog(module, args):
    s = state(module)
    if s['log_index'] >= len(s['log']):
        return 'RLOG>ERROR\r'
    when, event = s['log'][s['log_index']]
    s['log_index'] += 1
    return 'RLOG>%s %s\r' % (when.strftime('%Y/%m/%d %H:%M:%S'), event)


def loc2(module, args):
    s = state(module)
    s['log'], s['log_index'] = [], 0
    return 'LOC2>EMPTY\r'


# --- modem and server jobs --------------------------------------------------------------------
def connect(module, end):
    """The first steps of every server job; None when they reach the server."""
    lines = ['>> MODEM IS ON']
    if not text(module, *NET['apn']):
        return lines + ['>> CONNECT GPRS FAIL', end]
    lines.append('>> CONNECT GPRS COMPLETELY')
    if not text(module, *NET['host']):
        return lines + ['>> CONNECT SERVER FAIL', end]
    return lines + ['>> CONNECT SERVER COMPLETELY']


def server_steps(module, cmd):
    """The status lines of create device (CRBK, CRCL, CRNT), edit device (EDUR, EDRM) and upload
    records (UPDT)."""
    s = state(module)
    name = {'UPDT': 'UPLOAD DATA', 'EDUR': 'EDIT DEVICE', 'EDRM': 'EDIT DEVICE'}.get(cmd, 'CREATE DEVICE')
    steps = connect(module, 'END OF ' + name)
    if steps[-1].startswith('>> CONNECT SERVER COMPLETELY'):
        if not text(module, *NET['group']):
            steps += ['>> GROUP NAME IS WRONG']
        elif cmd in ('CRBK', 'CRCL', 'CRNT'):
            s['created'] = True
            steps += ['>> CREATE DEVICE COMPLETELY']
        elif cmd in ('EDUR', 'EDRM'):
            steps += ['>> EDIT DEVICE COMPLETELY' if s['created'] else '>> DEVICE IS NOT FOUND']
        elif s['uploaded'] >= len(s['records']):
            steps += ['NO DATA TO UPLOAD']
        else:
            steps += ['>> UPLOAD %d RECORDS COMPLETELY' % (len(s['records']) - s['uploaded'])]
            s['uploaded'] = len(s['records'])
        steps.append('END OF ' + name)
    add_log(module, name)
    return steps


def server_job(module, cmd):
    """A server job as a CL32 sends it: status blocks end with a blank line, the closing line with
    one line end (the plug-in looks for it in the text left over)."""
    steps = server_steps(module, cmd)
    return later(module, cmd + '>OK\r', [step + ('\r\n' if step.startswith(('END OF', 'NO DATA')) else '\r\n\r\n')
                                         for step in steps])


def modem_job(module, cmd):
    """ModemForm's jobs: set up the modem (SAPN), synchronise the clock (SNTM), download or upload
    the config (DCFG, UCFG), upload the log (ULOG); messages end with a carriage return."""
    s = state(module)
    name = dict(SAPN='SET UP MODEM', SNTM='SYNCHRONIZE TIME', DCFG='DOWNLOAD CONFIG',
                UCFG='UPLOAD CONFIG', ULOG='UPLOAD LOGFILE')[cmd]
    if cmd == 'SAPN':
        steps = ['>> MODEM IS ON', '>> SET UP MODEM COMPLETELY' if text(module, *NET['apn'])
                 else '>> UNABLE TO REGISTER NETWORK', 'END OF ' + name]
    else:
        steps = connect(module, 'END OF ' + name)
        if steps[-1].startswith('>> CONNECT SERVER COMPLETELY'):
            if cmd == 'SNTM':
                module.set_clock(datetime.datetime.now())
            if cmd == 'ULOG' and not s['log']:
                steps.append('NO DATA TO UPLOAD')
            else:
                steps.append('>> %s COMPLETELY' % name)
            steps.append('END OF ' + name)
    add_log(module, name)
    return later(module, cmd + '>OK\r', [step + '\r\n' for step in steps])


def mctl(module, args):
    s = state(module)
    s['modem'] = args[0:2] == '01'
    if s['modem']:
        return later(module, 'MCTL>OK\r', ['>> MODEM IS ON\r', 'MODEM READY\r'])
    return 'MCTL>OK\r'


def creg(module, args):
    return 'CREG>HOME\r' if state(module)['modem'] else 'CREG>ERROR\r'


def rsgl(module, args):
    s = state(module)
    return 'RSGL>' + hexs(struct.pack('<f', s['signal'])) + '\r' if s['modem'] else 'RSGL>ERROR\r'


# --- clock and its calibration ----------------------------------------------------------------
def rrtc(module, args):
    t = module.now()
    return 'RRTC>%04X%02X%02X%02X%02X%02X%02X\r' % (t.year, t.month, t.day, (t.weekday() + 1) % 7,
                                                    t.hour, t.minute, t.second)


def wrtc(module, args):
    try:
        v = bytes.fromhex(args[0:16])
        module.set_clock(datetime.datetime(v[0] * 256 + v[1], v[2], v[3], v[5], v[6], v[7]))
    except ValueError:
        return 'WRTC>ERROR\r'
    add_log(module, 'TIME SET')
    return 'WRTC>OK\r'


def tgen(module, args):
    state(module)['tgen'] = args[0:2] == '01'
    return 'TGEN>OK\r'


def trea(module, args):
    cal = state(module)['rtc_cal']
    return 'TREA>%02X%02X\r' % (1 if cal < 0 else 0, abs(cal))


def tcal(module, args):
    direction, index = int(args[0:2], 16), int(args[2:4], 16)
    if not state(module)['tgen'] or index > 63:
        return 'TCAL>ERROR\r'
    state(module)['rtc_cal'] = -index if direction else index
    return 'TCAL>OK\r'


# --- calibration ------------------------------------------------------------------------------
def stcl(module, args):
    state(module)['access'] = struct.unpack('<I', bytes.fromhex(args[0:8]))[0] & 1
    return 'STCL>OK\r'


def gtcl(module, args):
    return 'GTCL>%02X\r' % state(module)['access']


def wser(module, args):
    serial = args.strip()
    if len(serial) != 8:
        return 'WSER>ERROR\r'
    module.set_text(26, 8, serial)
    return 'WSER>OK\r'


def raw(module, ch, gain):
    """The ADC counts of channel ch at the bottom and the top of gain range gain."""
    return 200 + 10 * ch + gain, 3800 - 20 * ch - 5 * gain


def rdrw(module, args):
    ch, gain, which = int(args[0:2], 16), int(args[2:4], 16), int(args[4:6], 16)
    if ch > 3 or gain > 3:
        return 'RDRW>ERROR\r'
    return 'RDRW>' + hexs(struct.pack('<h', raw(module, ch, gain)[which & 1])) + '\r'


def zesp(module, args):
    """Calibrates zero and span of a channel's gain range from its ADC counts."""
    ch, gain = int(args[0:2], 16), int(args[2:4], 16)
    if ch > 3 or gain > 3 or not state(module)['access']:
        return 'ZESP>ERROR\r'
    low, high = raw(module, ch, gain)
    put_f32(module, CAL + 32 * ch + 4 * gain, float(low))
    put_f32(module, CAL + 32 * ch + 16 + 4 * gain, RANGES_MV[gain] / (high - low))
    return 'ZESP>OK\r'


def volts(module, ch):
    return 0.004 + 0.001 * ch, 1.996 - 0.002 * ch


def rdvt(module, args):
    ch, which = int(args[0:2], 16), int(args[4:6], 16)
    if ch > 3:
        return 'RDVT>ERROR\r'
    return 'RDVT>' + hexs(struct.pack('<f', volts(module, ch)[which & 1])) + '\r'


def cotr(module, args):
    """The user's own range (gain "Others") of a channel: its minimum and maximum value."""
    ch = int(args[0:2], 16)
    low, high = struct.unpack('<2f', bytes.fromhex(args[2:18]))
    if ch > 3 or not state(module)['access']:
        return 'COTR>ERROR\r'
    put_f32(module, AICAL + 4 * ch, low)
    put_f32(module, AICAL + 16 + 4 * ch, high)
    return 'COTR>OK\r'


def cbar(module, args):
    """Pressure calibration of channel 4 (argument 03) from its measured voltages."""
    ch = int(args[0:2], 16)
    if ch > 3 or not state(module)['access']:
        return 'CBAR>ERROR\r'
    low, high = volts(module, ch)
    put_f32(module, AICAL + 4 * ch, low)
    put_f32(module, AICAL + 16 + 4 * ch, high)
    return 'CBAR>OK\r'


def commands_of(commands):
    table = dict(RREG=make_rreg(commands['RREG']), WREG=wreg, RNUM=rnum, BIC2=bic2, SVCR=svcr,
                 RINP=rinp, RCTY=rcty, WCTY=wcty, WTOT=wtot, BINM=binm, RRE2=rre2, CREC=crec,
                 LGNM=lgnm, LOGM=logm, RLOG=rlog, LOC2=loc2, MCTL=mctl, CREG=creg, RSGL=rsgl,
                 RRTC=rrtc, WRTC=wrtc, TGEN=tgen, TREA=trea, TCAL=tcal, STCL=stcl, GTCL=gtcl,
                 WSER=wser, RDRW=rdrw, ZESP=zesp, RDVT=rdvt, COTR=cotr, CBAR=cbar)
    for cmd in ('CRBK', 'CRCL', 'CRNT', 'EDUR', 'EDRM', 'UPDT'):
        table[cmd] = lambda module, args, cmd=cmd: server_job(module, cmd)
    for cmd in ('SAPN', 'SNTM', 'DCFG', 'UCFG', 'ULOG'):
        table[cmd] = lambda module, args, cmd=cmd: modem_job(module, cmd)
    return table


def register(commands):
    for cmd, handler in commands_of(commands).items():
        commands[('CL32', cmd)] = handler
