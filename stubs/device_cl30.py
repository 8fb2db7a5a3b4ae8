"""STAND-IN for the CL30 data logger's own commands (loaded by stubs/device.py). The module keeps
the CL32's clock, log, modem, server jobs, clock calibration, calibration access, analog and
pressure calibration (stubs/device_cl32.py) and the ML2000's record index, record clearing and
modem status register (stubs/device_ml2000.py); its own forms are those of its fixed inputs, four
analog and two digital, answered from its registers (the layout of bin/CL30/CL30.rgt) and its
state, in the forms the CL30 plug-in parses.

  RINP           readings: analog inputs 1-4, digital inputs 1-2 (a counter as pulses times
                 multiply, a status as 0/1), battery, as seven floats
  RNUM           records held and room for them
  RRE2<count>    raw records from the read index, 31 bytes each: year (2 bytes), month, day, hour,
                 minute, second, then the four analog and two digital floats, every input whether
                 enabled or not
"""
import struct

import device_cl32 as cl32
import device_ml2000 as ml


def values(module, shift=0):
    return cl32.analog_values(module, shift) + [ml.digital_value(module, n, shift) for n in (0, 1)]


def record(module, when, shift):
    data = struct.pack('<HBBBBB', when.year, when.month, when.day, when.hour, when.minute, when.second)
    return data + struct.pack('<6f', *values(module, shift))


def record_size(module):
    return 31


def rinp(module, args):
    s = ml.state(module)
    return 'RINP>' + cl32.hexs(struct.pack('<7f', *(values(module) + [s['battery']]))) + '\r'


def register(commands):
    shared = cl32.commands_of(commands)
    for cmd in ('RREG', 'WREG', 'SVCR', 'LGNM', 'LOGM', 'RLOG', 'LOC2', 'CREG', 'RSGL', 'RRTC', 'WRTC',
                'TGEN', 'TREA', 'TCAL', 'STCL', 'GTCL', 'WSER', 'RDRW', 'ZESP', 'RDVT', 'CBAR', 'CRBK',
                'CRCL', 'CRNT', 'EDUR', 'EDRM', 'UPDT'):
        commands[('CL30', cmd)] = shared[cmd]
    rnum, rre2 = ml.make_records(record, record_size)
    commands.update({('CL30', 'MCTL'): ml.make_mctl(shared['MCTL']), ('CL30', 'RINP'): rinp,
                     ('CL30', 'RNUM'): rnum, ('CL30', 'BINM'): ml.binm, ('CL30', 'RRE2'): rre2,
                     ('CL30', 'BIC2'): ml.bic2})
