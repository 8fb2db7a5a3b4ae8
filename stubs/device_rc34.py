"""STAND-IN for the RC34 (and RC33) remote controller's own commands, loaded by stubs/device.py.

The module answers from its registers (laid out as in bin/RC34/RC34.rgt: the ten 64-byte pages),
its clock and its log. On LAN it sets its LAN page to the address it listens on and plays a
cellular modem with a SIM card; in advanced (diagnostic) mode the modem answers AT commands sent
as raw text to UDP port 8889.

  SVCR          save the settings (the reboot loads them back)   -> SVCR>OK
  REST          reboot                                            -> REST>OK
  RLOG / CLOG   read the log (one line a datagram) / clear it     -> lines / CLOG>OK
  WMAC<12 hex>  write the MAC address                             -> WMAC>OK
  WSER<text>    write the serial number                           -> WSER>OK
  WRDI<00|01>   leave / enter the modem's advanced mode           -> WRDI>OK
  RRTC          read the clock       -> RRTC>yyyyMMddwwhhmmss (hex, year in four digits)
  WRTC<16 hex>  set the clock (year high, year low, month, day, weekday, hour, minute, second)
  WAPN          set up the modem with the access point of the modem page; progress lines follow
  REGT, RTIM, DCFG, UCFG, ULOG, DFIR  the modem's server jobs; progress lines follow
"""
import datetime
import time

# Register addresses (RC34.rgt / RC33.rgt).
LOCAL_IP, LOCAL_GATEWAY, LOCAL_NETMASK, LOCAL_DNS1, LOCAL_DNS2, MON_LOCAL_IP = 80, 84, 88, 92, 96, 100
CTRL_DHCP, CTRL_DNS, LAN_LINK, MODEM_STATUS = 120, 121, 124, 125
REMOTE_HOST = 128
SIGNAL, MODEM_STATE, DATA_STATE, REDIRECT, REG_STATUS = 208, 209, 210, 211, 212
OPERATOR, NET_MODE, NET_SYSTEM_MODE = 216, 232, 244
APN = 320
DPORT_LOCAL_IP, SIM_STATUS = 587, 591
SETTINGS = slice(64, 656)

JOBS = {'REGT': 'REGISTER', 'RTIM': 'SYNCHRONISE TIME', 'DCFG': 'DOWNLOAD CONFIG',
        'UCFG': 'UPLOAD CONFIG', 'ULOG': 'UPLOAD LOG', 'DFIR': 'DOWNLOAD FIRMWARE'}


def text(module, addr, length):
    return bytes(module.mem[addr:addr + length]).split(b'\0')[0].decode('latin-1').strip()


def log(module, event):
    module.log.append('%s %s\r\n' % (module.now().strftime('%Y-%m-%d %H:%M:%S'), event))


def lan(module, address):
    """A LAN module: a fixed address (the one it listens on), a LAN link and a modem on the air."""
    ip = bytes(int(part) for part in address.split('.'))
    for addr, value in ((LOCAL_IP, ip), (LOCAL_GATEWAY, bytes([127, 0, 0, 1])),
                        (LOCAL_NETMASK, bytes([255, 0, 0, 0])), (LOCAL_DNS1, bytes([127, 0, 0, 1])),
                        (LOCAL_DNS2, bytes(4))):
        module.mem[addr:addr + 4] = value
        module.mem[addr + MON_LOCAL_IP - LOCAL_IP:addr + MON_LOCAL_IP - LOCAL_IP + 4] = value
    module.mem[CTRL_DHCP], module.mem[CTRL_DNS], module.mem[LAN_LINK] = 0, 1, 1
    module.mem[SIGNAL], module.mem[MODEM_STATE], module.mem[REG_STATUS], module.mem[SIM_STATUS] = 18, 1, 1, 1
    module.set_text(OPERATOR, 16, 'Stand-in Mobile')
    module.set_text(NET_MODE, 12, 'UMTS')
    module.set_text(NET_SYSTEM_MODE, 12, 'HSPA')
    module.mem[DPORT_LOCAL_IP:DPORT_LOCAL_IP + 4] = bytes([100, 64, 0, module.index & 0xFF])


def svcr(module, args):
    module.state['saved'] = bytes(module.mem[SETTINGS])
    log(module, 'Configuration saved')
    return 'SVCR>OK\r'


def make_rest(generic):
    def rest(module, args):
        """Reboot: the saved settings come back, advanced mode and the server link end."""
        if 'saved' in module.state:
            module.mem[SETTINGS] = module.state['saved']
        module.mem[REDIRECT] = 0
        module.mem[MODEM_STATUS] = 0
        log(module, 'Reboot')
        return generic(module, args)
    return rest


def rlog(module, args):
    return list(module.log) or ''


def clog(module, args):
    module.log.clear()
    return 'CLOG>OK\r'


def wmac(module, args):
    module.mem[34:40] = bytes.fromhex(args[0:12])
    log(module, 'MAC address %s' % module.mac)
    return 'WMAC>OK\r'


def wser(module, args):
    module.set_text(26, 8, args)
    log(module, 'Serial number %s' % args)
    return 'WSER>OK\r'


def wrdi(module, args):
    module.mem[REDIRECT] = int(args[0:2], 16)
    log(module, 'Advanced mode %s' % ('on' if module.mem[REDIRECT] else 'off'))
    return 'WRDI>OK\r'


def rrtc(module, args):
    now = module.now()
    return 'RRTC>%04X%02X%02X%02X%02X%02X%02X\r' % (now.year, now.month, now.day, (now.weekday() + 1) % 7,
                                                   now.hour, now.minute, now.second)


def wrtc(module, args):
    b = bytes.fromhex(args[0:16])
    try:
        module.set_clock(datetime.datetime(b[0] * 256 + b[1], b[2], b[3], b[5], b[6], b[7]))
    except ValueError:
        return 'WRTC>ERROR\r'
    log(module, 'Clock set')
    return 'WRTC>OK\r'


def wapn(module, args):
    """Modem setup with the access point of the modem page."""
    lines = ['WAPN>OK\r', 'TURN ON MODEM\r\n']
    if not module.mem[SIM_STATUS]:
        lines.append('ERROR NO SIMCARD\r\n')
    else:
        module.state['apn'] = text(module, APN, 32)
        lines += ['DETECT SIMCARD OK\r\n', 'SETTING APN OK\r\n']
        log(module, 'Access point %s' % module.state['apn'])
    return lines + ['END OF SETUP MODEM\r\n']


def make_job(cmd):
    def job(module, args):
        """A server job over the modem; the stand-in plays the server at the remote host."""
        lines = ['%s>OK\r' % cmd]
        if not module.mem[SIM_STATUS]:
            lines.append('ERROR NO SIMCARD\r\n')
        elif module.mem[REG_STATUS] not in (1, 5):
            lines.append('ERROR NO NETWORK\r\n')
        elif not text(module, REMOTE_HOST, 32):
            lines += ['CONNECT NETWORK OK\r\n', 'ERROR GET REMOTE IP\r\n']
        else:
            lines += ['CONNECT NETWORK OK\r\n', 'CONNECT SERVER OK\r\n']
            if cmd == 'REGT':
                module.mem[MODEM_STATUS] = 13
            elif cmd == 'RTIM':
                module.set_clock(datetime.datetime.now())
            log(module, JOBS[cmd].capitalize())
        return lines + ['END OF %s\r\n' % JOBS[cmd]]
    return job


def console(module, raw):
    """The modem's AT commands, answered only in advanced mode."""
    if not module.mem[REDIRECT] or time.time() < module.booting_until:
        return None
    out = []
    for cmd in raw.replace('\0', '').replace('\n', '\r').split('\r'):
        cmd = cmd.strip().upper()
        if not cmd:
            continue
        if cmd == 'AT':
            body = ''
        elif cmd == 'ATI':
            body = '%s modem, firmware %s' % (text(module, 0, 12), text(module, 12, 8))
        elif cmd == 'AT+CSQ':
            body = '+CSQ: %d,99' % module.mem[SIGNAL]
        elif cmd == 'AT+CREG?':
            body = '+CREG: 0,%d' % module.mem[REG_STATUS]
        elif cmd == 'AT+COPS?':
            body = '+COPS: 0,0,"%s"' % text(module, OPERATOR, 16)
        elif cmd == 'AT+CPIN?':
            body = '+CPIN: READY' if module.mem[SIM_STATUS] else None
        elif cmd == 'AT+CGDCONT?':
            body = '+CGDCONT: 1,"IP","%s"' % text(module, APN, 32)
        else:
            body = None
        if body is None:
            out.append('\r\nERROR\r\n')
        else:
            out.append(('\r\n%s\r\n' % body if body else '') + '\r\nOK\r\n')
    return out or None


def register(commands):
    for model in ('RC34', 'RC33'):
        commands.update({(model, 'SVCR'): svcr, (model, 'REST'): make_rest(commands['REST']),
                         (model, 'RLOG'): rlog, (model, 'CLOG'): clog, (model, 'WMAC'): wmac,
                         (model, 'WSER'): wser, (model, 'WRDI'): wrdi, (model, 'RRTC'): rrtc,
                         (model, 'WRTC'): wrtc, (model, 'WAPN'): wapn, (model, 'LAN'): lan,
                         (model, 8889): console})
        commands.update({(model, cmd): make_job(cmd) for cmd in JOBS})
