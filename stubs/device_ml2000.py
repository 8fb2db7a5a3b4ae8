"""STAND-IN for the ML2000 data logger's own commands (loaded by stubs/device.py). The module keeps
the CL32's clock, log, modem, server jobs, clock calibration and calibration access (those
handlers of stubs/device_cl32.py serve it as they are); its own forms are those of its two
displayed analog inputs and two digital inputs: the records, the input readings, the preset
counters and the analog calibration of its eight gain ranges, answered from its registers (the
layout of bin/ML2000/ML2000.rgt) and its state, in the forms the ML2000 plug-in parses.

Registers: digital input n at 384 + 64 n (type 29: 0 counter 1 status, control 30, multiply 32),
analog slot ch at 512 + 64 ch (type 29, control 30, output range 40/44; when slot 4 has type 100
the displayed inputs are slots 1 and 3, else slots 1 and 2), calibration at 768 + 32 ch (zeros of
the four low ranges, then spans), modem and record status at 1088/1089, extended calibration at
1152 + 16 ch (excitation current, resistor offset, zero and span of the user's range),
high-voltage calibration at 1216 + 32 ch (zeros of 5, 10, 30 V at 0/4/8, spans at 16/20/24).

  RINP             readings: each enabled displayed analog input, each enabled digital input
                   (a counter as pulses times multiply, a status as 0/1), battery, ambient
                   temperature, as floats, zero-padded to eight
  RNUM             records held and room for them      BINM<index>  set the read index
  RRE2<count>      raw records from the read index: year (2 bytes), month, day, hour, minute,
                   second, then a float per enabled displayed analog input and digital input
  BIC2             clear the records                    RCNT<n> / WCNT<n><count>  preset counter
  ZESP<ch><gain>   zero and span of a gain range         COTR<ch><min><max>  the user's range
  RDRW<ch><gain><0|1>  ADC counts at the bottom/top      IXRE<ch>  excitation current and offset
"""
import datetime
import struct

import device_cl32 as cl32

DIGITAL, ANALOG, CAL, RECORD_ITV = 384, 512, 768, 896
MODEM_STATUS, RECORD_STATUS, EXTCAL, HIVOLT = 1088, 1089, 1152, 1216
LOW_RANGES_MV = (100.0, 500.0, 1000.0, 2000.0)
HIGH_RANGES_MV = (5000.0, 10000.0, 30000.0)


def state(module):
    """The CL32 state (clock, log, inputs, counters, modem) and the records of this module, kept
    as times and made into bytes in the layout of the module's inputs when they are read."""
    s = cl32.state(module)
    if 'samples' not in s:
        now = module.now().replace(microsecond=0)
        interval = struct.unpack_from('<H', module.mem, RECORD_ITV + 4)[0] or 60
        s.update(samples=[(now - datetime.timedelta(seconds=interval * k), k) for k in range(12, 0, -1)],
                 sample_index=0, ambient=27.5)
        module.mem[RECORD_STATUS] = 1
    return s


def analog_slots(module):
    """The slots of the two displayed analog inputs that are enabled."""
    slots = (0, 2) if module.mem[ANALOG + 64 * 3 + 29] == 100 else (0, 1)
    return [ch for ch in slots if module.mem[ANALOG + 64 * ch + 30] == 1]


def digital_inputs(module):
    return [n for n in (0, 1) if module.mem[DIGITAL + 64 * n + 30] == 1]


def digital_value(module, n, shift=0):
    s = module.state
    if module.mem[DIGITAL + 64 * n + 29] == 0:
        return (s['counts'][n] + shift) * cl32.f32(module, DIGITAL + 64 * n + 32)
    return s['di'][n]


def channel_values(module, shift=0):
    analog = cl32.analog_values(module, shift)
    return [analog[ch] for ch in analog_slots(module)] + [digital_value(module, n, shift)
                                                          for n in digital_inputs(module)]


def record_size(module):
    return 7 + 4 * (len(analog_slots(module)) + len(digital_inputs(module)))


def record(module, when, shift):
    data = struct.pack('<HBBBBB', when.year, when.month, when.day, when.hour, when.minute, when.second)
    values = channel_values(module, shift)
    return data + struct.pack('<%df' % len(values), *values)


# --- inputs and records -----------------------------------------------------------------------
def rinp(module, args):
    s = state(module)
    values = channel_values(module) + [s['battery'], s['ambient']]
    values += [0.0] * (8 - len(values))
    return 'RINP>' + cl32.hexs(struct.pack('<%df' % len(values), *values)) + '\r'


def make_records(record, size):
    """RNUM (records held and room for them) and RRE2<count> (raw records from the read index,
    without framing) for records made by record(module, when, shift) of size(module) bytes."""
    def rnum(module, args):
        s = state(module)
        return 'RNUM>' + cl32.hexs(struct.pack('<II', len(s['samples']), 65536 // size(module))) + '\r'

    def rre2(module, args):
        s = state(module)
        count = int(args[0:4], 16)
        chunk = s['samples'][s['sample_index']:s['sample_index'] + count]
        s['sample_index'] += len(chunk)
        return b''.join(record(module, when, shift) for when, shift in chunk).decode('latin-1')
    return rnum, rre2


def binm(module, args):
    s = state(module)
    index = struct.unpack('<I', bytes.fromhex(args[0:8]))[0]
    if index > len(s['samples']):
        return 'BINM>ERROR\r'
    s['sample_index'] = index
    return 'BINM>OK\r'


def bic2(module, args):
    s = state(module)
    s['samples'], s['sample_index'] = [], 0
    cl32.add_log(module, 'RECORDS CLEARED')
    return 'BIC2>EMPTY\r'


def rcnt(module, args):
    n = int(args[0:2], 16)
    if n > 1:
        return 'RCNT>ERROR\r'
    return 'RCNT>' + cl32.hexs(struct.pack('<I', state(module)['counts'][n])) + '\r'


def wcnt(module, args):
    n = int(args[0:2], 16)
    if n > 1:
        return 'WCNT>ERROR\r'
    state(module)['counts'][n] = struct.unpack('<I', bytes.fromhex(args[2:10]))[0]
    cl32.add_log(module, 'COUNTER %d PRESET' % (n + 1))
    return 'WCNT>OK\r'


def make_mctl(mctl):
    def cmd(module, args):
        """The modem as the CL32's; its state shows in the Modem_Status register."""
        state(module)
        reply = mctl(module, args)
        module.mem[MODEM_STATUS] = 1 if module.state['modem'] else 0
        return reply
    return cmd


# --- analog calibration -----------------------------------------------------------------------
def raw(module, ch, gain):
    """The ADC counts of channel ch at the bottom and the top of gain range gain (0-7)."""
    return 180 + 10 * ch + gain, 3900 - 20 * ch - 7 * gain


def rdrw(module, args):
    ch, gain, which = int(args[0:2], 16), int(args[2:4], 16), int(args[4:6], 16)
    if ch > 3 or gain > 7:
        return 'RDRW>ERROR\r'
    return 'RDRW>' + cl32.hexs(struct.pack('<h', raw(module, ch, gain)[which & 1])) + '\r'


def zesp(module, args):
    """Zero and span of a gain range from its ADC counts: 0-2 V ranges in the calibration block,
    5, 10 and 30 V in the high-voltage block."""
    ch, gain = int(args[0:2], 16), int(args[2:4], 16)
    if ch > 3 or gain > 6 or not state(module)['access']:
        return 'ZESP>ERROR\r'
    low, high = raw(module, ch, gain)
    if gain < 4:
        zero, span, full = CAL + 32 * ch + 4 * gain, CAL + 32 * ch + 16 + 4 * gain, LOW_RANGES_MV[gain]
    else:
        zero, span, full = HIVOLT + 32 * ch + 4 * (gain - 4), HIVOLT + 32 * ch + 16 + 4 * (gain - 4), \
            HIGH_RANGES_MV[gain - 4]
    cl32.put_f32(module, zero, float(low))
    cl32.put_f32(module, span, full / (high - low))
    return 'ZESP>OK\r'


def cotr(module, args):
    """The user's own range (gain "Other") of a channel: its minimum and maximum value."""
    ch = int(args[0:2], 16)
    low, high = struct.unpack('<2f', bytes.fromhex(args[2:18]))
    if ch > 3 or not state(module)['access']:
        return 'COTR>ERROR\r'
    cl32.put_f32(module, EXTCAL + 16 * ch + 8, low)
    cl32.put_f32(module, EXTCAL + 16 * ch + 12, high)
    return 'COTR>OK\r'


def ixre(module, args):
    """Measures the excitation current (mA) and the resistor offset (ohm) of a channel."""
    ch = int(args[0:2], 16)
    if ch > 3 or not state(module)['access']:
        return 'IXRE>ERROR\r'
    cl32.put_f32(module, EXTCAL + 16 * ch, 1.0 - 0.002 * ch)
    cl32.put_f32(module, EXTCAL + 16 * ch + 4, 0.35 + 0.05 * ch)
    return 'IXRE>OK\r'


def register(commands):
    shared = cl32.commands_of(commands)
    for cmd in ('RREG', 'WREG', 'SVCR', 'LGNM', 'LOGM', 'RLOG', 'LOC2', 'CREG', 'RSGL', 'RRTC', 'WRTC',
                'TGEN', 'TREA', 'TCAL', 'STCL', 'GTCL', 'WSER', 'RDVT', 'CRBK', 'CRCL', 'CRNT', 'EDUR',
                'EDRM', 'UPDT'):
        commands[('ML2000', cmd)] = shared[cmd]
    rnum, rre2 = make_records(record, record_size)
    commands.update({('ML2000', 'MCTL'): make_mctl(shared['MCTL']), ('ML2000', 'RINP'): rinp,
                     ('ML2000', 'RNUM'): rnum, ('ML2000', 'BINM'): binm, ('ML2000', 'RRE2'): rre2,
                     ('ML2000', 'BIC2'): bic2, ('ML2000', 'RCNT'): rcnt, ('ML2000', 'WCNT'): wcnt,
                     ('ML2000', 'RDRW'): rdrw, ('ML2000', 'ZESP'): zesp, ('ML2000', 'COTR'): cotr,
                     ('ML2000', 'IXRE'): ixre})
