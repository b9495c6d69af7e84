# Stands in for SQL Server, which can't be had here: speaks just enough TDS 7.4 for
# SqlClient and hands each batch to SQLite. A database X named as [X].[dbo].[T] is the
# file X.db in FOLDER. Any login is accepted.
# Start: python3 stubs/sqlserver.py PORT FOLDER
import os
import re
import socketserver
import sqlite3
import struct
import sys

PACKET_SIZE = 4096
DBO_NAME = re.compile(r'\[?(\w+)\]?\.\[?dbo\]?\.', re.IGNORECASE)


def b_varchar(text):
    return bytes([len(text)]) + text.encode('utf-16-le')


def token(kind, body):
    return struct.pack('<BH', kind, len(body)) + body


def done(status=0, count=0):
    return struct.pack('<BHHQ', 0xFD, status, 0, count)


PRELOGIN = struct.pack('>BHHBHH', 0, 11, 6, 1, 17, 1) + b'\xff' + bytes([1, 0, 0, 0, 0, 0, 2])
LOGIN = (token(0xAD, b'\x01\x74\x00\x00\x04' + b_varchar('sqlserver.py') + b'\x01\x00\x00\x00')
         + token(0xE3, b'\x04' + b_varchar(str(PACKET_SIZE)) * 2) + done())


def result_set(names, rows):
    out = struct.pack('<BH', 0x81, len(names))
    kinds = []
    for i, name in enumerate(names):
        present = [type(row[i]) for row in rows if row[i] is not None]
        kind = 'text' if str in present or bytes in present else 'float' if float in present else 'int'
        kinds.append(kind)
        out += struct.pack('<IH', 0, 1)
        if kind == 'text':
            out += struct.pack('<BH', 0xE7, 8000) + bytes([0x09, 0x04, 0xD0, 0x00, 0x34])
        else:
            out += bytes([0x26 if kind == 'int' else 0x6D, 8])
        out += b_varchar(name)
    for row in rows:
        out += b'\xd1'
        for value, kind in zip(row, kinds):
            if kind == 'text':
                data = str(value).encode('utf-16-le')
                out += b'\xff\xff' if value is None else struct.pack('<H', len(data)) + data
            else:
                out += b'\x00' if value is None else b'\x08' + struct.pack('<q' if kind == 'int' else '<d', value)
    return out + done(0x10, len(rows))


def error(message):
    body = struct.pack('<IBBH', 50000, 1, 16, len(message)) + message.encode('utf-16-le')
    return token(0xAA, body + b_varchar('sqlserver.py') + b_varchar('') + struct.pack('<I', 1)) + done(0x02)


class Session(socketserver.StreamRequestHandler):
    def handle(self):
        self.db = sqlite3.connect(':memory:', isolation_level=None)
        payload = b''
        while True:
            header = self.rfile.read(8)
            if len(header) < 8:
                return
            kind, status, length = struct.unpack('>BBH', header[:4])
            payload += self.rfile.read(length - 8)
            if not status & 1:
                continue
            if kind == 0x12:
                self.send(PRELOGIN)
            elif kind == 0x10:
                self.send(LOGIN)
            elif kind == 0x01:
                headers = struct.unpack('<I', payload[:4])[0]
                self.send(self.run(payload[headers:].decode('utf-16-le')))
            else:
                self.send(done())
            payload = b''

    def send(self, message):
        room = PACKET_SIZE - 8
        for start in range(0, len(message), room):
            part = message[start:start + room]
            last = 1 if start + room >= len(message) else 0
            self.wfile.write(struct.pack('>BBHHBB', 4, last, len(part) + 8, 0, 1, 0) + part)

    def run(self, text):
        try:
            attached = [row[1].lower() for row in self.db.execute('PRAGMA database_list')]
            for name in set(DBO_NAME.findall(text)):
                if name.lower() not in attached:
                    self.db.execute('ATTACH DATABASE ? AS ?', (os.path.join(self.server.folder, name + '.db'), name))
            cursor = self.db.execute(DBO_NAME.sub(r'[\1].', text))
            if cursor.description is None:
                return done()
            return result_set([column[0] for column in cursor.description], cursor.fetchall())
        except sqlite3.Error as failure:
            return error(str(failure))


if __name__ == '__main__':
    socketserver.ThreadingTCPServer.allow_reuse_address = True
    server = socketserver.ThreadingTCPServer(('127.0.0.1', int(sys.argv[1])), Session)
    server.folder = sys.argv[2]
    server.serve_forever()
