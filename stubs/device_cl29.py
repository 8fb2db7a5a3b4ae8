"""STAND-IN for the CL29 data logger's own commands (loaded by stubs/device.py). A CL29 answers
the commands of a CL32 (stubs/device_cl32.py: the same register layout, bin/CL29/CL29.rgt, and
the same replies) with two differences the CL29 plug-in reads: its records hold only the tags
that are enabled (ctrl byte of tag n at 1120 + 32 n + 20), and the status lines of its server
jobs (create/edit device, upload data) each end with one line end, like its modem jobs.
"""
import os
import sys

sys.path.insert(0, os.path.dirname(os.path.abspath(__file__)))
import device_cl32 as base  # noqa: E402


def enabled_tags(module):
    return tuple(n for n in range(4) if module.mem[base.TAG + 32 * n + 20])


def server_job(module, cmd):
    steps = base.server_steps(module, cmd)
    return base.later(module, cmd + '>OK\r', [step + '\r\n' for step in steps])


def register(commands):
    base.RECORDED_TAGS['CL29'] = enabled_tags
    table = base.commands_of(commands)
    for cmd in ('CRBK', 'CRCL', 'CRNT', 'EDUR', 'EDRM', 'UPDT'):
        table[cmd] = lambda module, args, cmd=cmd: server_job(module, cmd)
    for cmd, handler in table.items():
        commands[('CL29', cmd)] = handler
