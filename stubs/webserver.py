#!/usr/bin/env python3
"""STAND-IN for the remote-config web server that httpClient (005_httpClient) and the CL29/CL32
UploadForm talk to. Standard library only. It keeps the devices of webserver_devices.txt (beside this
file) and the messages put to it, with their files, in its own memory, and answers:

  POST /<path>/message.php   multipart form: part MSG holds "KEY>VALUE" lines (GROUP name,key; FROM;
      TO; COMMAND; TITLE; ATTACH; MESSAGE), parts ULF / ULF[] the attached files. COMMAND is LSTDEV,
      LSTMSG, PUTMSG, DELMSG or GETMSG. A reply is pieces joined by "\\r\\n<BR>", the first one
      "OK:<CMD>,<n>"; a group that does not match gives "ERROR:VRF,<CMD>,<group>,GRPN|GRPK|GRP".
  GET  /<path>/files/<name>  a stored file. A message's PATH is "files/" and its ATTACH entries are
      "<stored name>:<file name>:<size hex>:<sum hex>" (the sender's "name:size:sum" with the stored
      name put in front).
  POST (any path) with a form body "...&COMMAND=UDTTG...&DATA=<records>" (UploadForm's data upload):
      answers "Ok:UDTTG,<records>".

Usage:
  python3 webserver.py [--host 127.0.0.1] [--port 8090] [--path remote]       serve
  python3 webserver.py [--port N] put SERIAL TITLE [FILE ...] [--message TEXT]
      the device SERIAL puts a message to UTIL, as a device would (e.g. "UPLOAD LOGFILE" log.txt)
  python3 webserver.py [--port N] get SERIAL
      the device SERIAL fetches its oldest pending message (which marks it SENT)
"""
import argparse
import os
import re
import sys
import threading
import urllib.parse
import urllib.request
from datetime import datetime
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer

BR = '\r\n<BR>'
DEVICES_FILE = os.path.join(os.path.dirname(os.path.abspath(__file__)), 'webserver_devices.txt')


def read_devices(path):
    devices = []
    with open(path, encoding='utf-8') as f:
        for line in f:
            line = line.strip()
            if line and not line.startswith('#'):
                i, sn, model, name, desc, group, key = line.split('|')
                devices.append(dict(id=i, sn=sn, model=model, name=name, desc=desc, group=group, key=key))
    return devices


def sum_hex(data):
    return '%08x' % (sum(data) & 0xFFFFFFFF)


def now():
    return datetime.now().strftime('%Y-%m-%d %H:%M:%S')


def parse_multipart(body, content_type):
    """Returns [(name, filename or None, data)] of a multipart/form-data body."""
    boundary = re.search(r'boundary=("?)([^";]+)\1', content_type).group(2).encode()
    parts = []
    for chunk in body.split(b'--' + boundary)[1:]:
        if chunk.startswith(b'--'):
            break
        head, _, data = chunk[2:].partition(b'\r\n\r\n')
        data = data[:-2] if data.endswith(b'\r\n') else data
        head = head.decode('utf-8', 'replace')
        name = re.search(r'name="([^"]*)"', head)
        filename = re.search(r'filename="([^"]*)"', head)
        parts.append((name.group(1) if name else '', filename.group(1) if filename else None, data))
    return parts


def parse_msg(text):
    """KEY>VALUE lines; a line without '>' (the empty line after "MESSAGE>") is left out."""
    fields = {}
    for line in text.split('\r\n'):
        if '>' in line:
            key, _, value = line.partition('>')
            fields[key.strip()] = value
    return fields


class Server:
    """The state: devices, messages (by id) and stored files (by name)."""

    def __init__(self, devices):
        self.devices = devices
        self.messages = {}
        self.files = {}
        self.uploads = []
        self.next_id = 1
        self.lock = threading.Lock()

    def verify(self, cmd, group):
        name, _, key = group.partition(',')
        keys = {d['group']: d['key'] for d in self.devices}
        if not name:
            return 'ERROR:VRF,%s,,GRP' % cmd
        if name not in keys:
            return 'ERROR:VRF,%s,%s,GRPN' % (cmd, name)
        if keys[name] != key:
            return 'ERROR:VRF,%s,%s,GRPK' % (cmd, name)
        return None

    def serials(self, group):
        name = group.partition(',')[0]
        return {d['sn'] for d in self.devices if d['group'] == name}

    def message(self, fields, files):
        cmd = fields.get('COMMAND', '')
        group = fields.get('GROUP', '')
        error = self.verify(cmd, group)
        if error:
            return error
        mine = self.serials(group)
        frm, to = fields.get('FROM', ''), fields.get('TO', '')
        with self.lock:
            if cmd == 'LSTDEV':
                devs = [d for d in self.devices if d['sn'] in mine and to in ('', d['model'])]
                pieces = ['OK:LSTDEV,%d' % len(devs)]
                for d in devs:
                    pieces += ['ID>' + d['id'], 'SN>' + d['sn'], 'MODEL>' + d['model'],
                               'NAME>' + d['name'], 'DESC>' + d['desc'], '']
                return BR.join(pieces)
            if cmd == 'LSTMSG':
                title = fields.get('TITLE', '')
                msgs = [m for m in self.messages.values() if (m['FROM'] in mine or m['TO'] in mine)
                        and to in ('', m['FROM'], m['TO']) and title in ('', m['TITLE'])]
                pieces = ['OK:LSTMSG,%d' % len(msgs)]
                for m in msgs:
                    pieces += [k + '>' + m[k] for k in ('ID', 'FROM', 'TO', 'TITLE', 'ATTACH', 'PATH',
                                                        'MESSAGE', 'STATUS', 'CREATE', 'LAST')] + ['']
                return BR.join(pieces)
            if cmd == 'GETMSG':
                pending = [m for m in self.messages.values()
                           if m['FROM'] == to and m['TO'] == frm and m['STATUS'] == 'PENDING'
                           and (to in mine or frm in mine)]
                if not pending:
                    return 'OK:GETMSG,0'
                m = pending[0]
                m['STATUS'], m['LAST'] = 'SENT', now()
                return BR.join(['OK:GETMSG,1'] + [k + '>' + m[k] for k in
                                                  ('ID', 'FROM', 'TO', 'TITLE', 'ATTACH', 'PATH', 'MESSAGE')])
            if cmd == 'DELMSG':
                n = 0
                for i in [i.strip() for i in to.split(',')]:
                    m = self.messages.get(i)
                    if m and (m['FROM'] in mine or m['TO'] in mine):
                        for entry in filter(None, m['ATTACH'].split(',')):
                            self.files.pop(entry.split(':')[0], None)
                        del self.messages[i]
                        n += 1
                return 'OK:DELMSG,%d' % n
            if cmd == 'PUTMSG':
                device = to if frm == 'UTIL' else frm
                if device not in mine or 'UTIL' not in (frm, to):
                    return 'ERROR:PUTMSG,TO'
                entries = [e.split(':') for e in fields.get('ATTACH', '').split(',') if e]
                if len(entries) != len(files) or any(
                        len(e) != 3 or int(e[1], 16) != len(data) or int(e[2], 16) != int(sum_hex(data), 16)
                        for e, (_, data) in zip(entries, files)):
                    return 'ERROR:PUTMSG,ATTACH'
                title = fields.get('TITLE', '')
                warn = any(m['FROM'] == frm and m['TO'] == to and m['TITLE'] == title and m['STATUS'] == 'PENDING'
                           for m in self.messages.values())
                mid = str(self.next_id)
                self.next_id += 1
                attach = []
                for k, (e, (_, data)) in enumerate(zip(entries, files), 1):
                    stored = '%s_%d_%s' % (mid, k, e[0])
                    self.files[stored] = data
                    attach.append(':'.join([stored] + e))
                self.messages[mid] = dict(ID=mid, FROM=frm, TO=to, TITLE=title, ATTACH=','.join(attach),
                                          PATH='files/' if attach else '', MESSAGE=fields.get('MESSAGE', '').strip(),
                                          STATUS='PENDING', CREATE=now(), LAST=now())
                reply = 'OK:PUTMSG,' + mid
                return 'WARNING:PUTMSG,PENDING' + BR + reply if warn else reply
        return 'ERROR:%s,UNKNOWN' % cmd

    def data_upload(self, text):
        head, _, data = text.partition('&DATA=')
        fields = {}
        for seg in head.split('&'):
            key, _, value = seg.strip().partition('=')
            fields[key] = value
        error = self.verify('UDTTG', fields.get('GROUP', ''))
        if error:
            return error
        records = [r for r in data.split('\r\n') if r.strip()]
        if str(len(records)) != fields.get('RECNUM'):
            return 'ERROR:UDTTG,RECNUM'
        with self.lock:
            self.uploads.append(dict(device=fields.get('DEVICE', ''), records=records))
        return 'Ok:UDTTG,%d' % len(records)


class Handler(BaseHTTPRequestHandler):
    server_version = 'RemoteStandIn/1.0'
    timeout = 10

    def reply(self, code, body, ctype='text/html; charset=utf-8'):
        if isinstance(body, str):
            body = body.encode('utf-8')
        self.send_response(code)
        self.send_header('Content-Type', ctype)
        self.send_header('Content-Length', str(len(body)))
        self.send_header('Connection', 'close')
        self.end_headers()
        self.wfile.write(body)

    def log_message(self, fmt, *args):
        sys.stderr.write('webserver: %s\n' % (fmt % args))

    def do_GET(self):
        path = urllib.parse.unquote(urllib.parse.urlsplit(self.path).path)
        prefix = '/%s/files/' % self.server.url_path
        data = self.server.state.files.get(path[len(prefix):]) if path.startswith(prefix) else None
        if data is None:
            self.reply(404, 'Not found')
        else:
            self.reply(200, data, 'application/octet-stream')

    def do_POST(self):
        length = int(self.headers.get('Content-Length', 0))
        body = b''
        try:
            while len(body) < length:
                chunk = self.rfile.read1(length - len(body))
                if not chunk:
                    break
                body += chunk
        except OSError:
            pass
        ctype = self.headers.get('Content-Type', '')
        state = self.server.state
        if not ctype.startswith('multipart/form-data'):
            text = body.decode('latin-1')
            if 'COMMAND=UDTTG' in text:
                return self.reply(200, state.data_upload(text))
            return self.reply(400, 'Bad request')
        if urllib.parse.urlsplit(self.path).path != '/%s/message.php' % self.server.url_path:
            return self.reply(404, 'Not found')
        parts = parse_multipart(body, ctype)
        msg = next((d for n, f, d in parts if n == 'MSG'), b'').decode('utf-8')
        files = [(f, d) for n, f, d in parts if n in ('ULF', 'ULF[]') and (f or d)]
        answer = state.message(parse_msg(msg), files)
        self.log_message('%s -> %s', parse_msg(msg).get('COMMAND', ''), answer.split('\r\n')[0])
        self.reply(200, answer)


def device_post(args, fields, files):
    """Posts a message.php request as the device would, and prints the reply."""
    boundary = '----standin%d' % os.getpid()
    body = b'--' + boundary.encode() + b'\r\nContent-Disposition: form-data; name="MSG"\r\n\r\n'
    body += ''.join('%s>%s\r\n' % kv for kv in fields).encode('utf-8')
    for name in files:
        with open(name, 'rb') as f:
            data = f.read()
        body += ('\r\n--%s\r\nContent-Disposition: form-data; name="ULF[]"; filename="%s"\r\n'
                 'Content-Type: application/octet-stream\r\n\r\n' % (boundary, os.path.basename(name))).encode()
        body += data
    body += ('\r\n--%s--\r\n' % boundary).encode()
    req = urllib.request.Request('http://%s:%d/%s/message.php' % (args.host, args.port, args.path), body,
                                 {'Content-Type': 'multipart/form-data; boundary=' + boundary})
    with urllib.request.urlopen(req) as r:
        print(r.read().decode('utf-8'))


def main():
    p = argparse.ArgumentParser(description='Remote-config web server stand-in.')
    p.add_argument('--host', default='127.0.0.1')
    p.add_argument('--port', type=int, default=8090)
    p.add_argument('--path', default='remote', help='URL folder of message.php (the client\'s Path)')
    p.add_argument('--devices', default=DEVICES_FILE)
    sub = p.add_subparsers(dest='mode')
    put = sub.add_parser('put', help='a device puts a message to UTIL')
    put.add_argument('serial')
    put.add_argument('title')
    put.add_argument('files', nargs='*')
    put.add_argument('--message', default='')
    get = sub.add_parser('get', help='a device fetches its oldest pending message')
    get.add_argument('serial')
    args = p.parse_args()

    devices = read_devices(args.devices)
    if args.mode:
        dev = next(d for d in devices if d['sn'] == args.serial)
        fields = [('GROUP', dev['group'] + ',' + dev['key']), ('FROM', dev['sn']), ('TO', 'UTIL')]
        if args.mode == 'get':
            return device_post(args, fields + [('COMMAND', 'GETMSG')], [])
        attach = []
        for name in args.files:
            with open(name, 'rb') as f:
                data = f.read()
            attach.append('%s:%08x:%s' % (os.path.basename(name), len(data), sum_hex(data)))
        fields += [('COMMAND', 'PUTMSG'), ('TITLE', args.title), ('ATTACH', ','.join(attach)),
                   ('MESSAGE', args.message)]
        return device_post(args, fields, args.files)

    httpd = ThreadingHTTPServer((args.host, args.port), Handler)
    httpd.state = Server(devices)
    httpd.url_path = args.path.strip('/')
    sys.stderr.write('webserver: serving http://%s:%d/%s/message.php\n' % (args.host, args.port, httpd.url_path))
    try:
        httpd.serve_forever()
    except KeyboardInterrupt:
        pass


if __name__ == '__main__':
    main()
