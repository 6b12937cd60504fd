#!/usr/bin/env python3
"""Stand-in for SQL Server: a small TDS 7.4 server on 127.0.0.1 that stores in SQLite.

It speaks the part of TDS that System.Data.SqlClient uses: pre-login (encryption not
supported), login with any SQL login, SQL batches and sp_executesql RPC calls. Each statement
runs on the SQLite database file, which holds the FPSDK database's Fingerprints table
(created when missing). A query answers with column metadata and rows, INSERT, UPDATE and
DELETE with their row counts, and a statement SQLite refuses with an error token.

Usage: sqlserver.py PORT DATABASE_FILE
"""
import socketserver
import sqlite3
import struct
import sys

SCHEMA = ('CREATE TABLE IF NOT EXISTS Fingerprints (FingerprintID int NOT NULL PRIMARY KEY, '
          'Image1 blob, Image2 blob, Image3 blob, Feature blob)')
PRELOGIN, LOGIN7, SQL_BATCH, RPC, REPLY = 0x12, 0x10, 0x01, 0x03, 0x04
DONE_MORE, DONE_ERROR, DONE_COUNT = 0x01, 0x02, 0x10
COLLATION = bytes([0x09, 0x04, 0xD0, 0x00, 0x34])
PLP_NULL, PLP_MAX = 0xFFFFFFFFFFFFFFFF, 0xFFFF


def b_varchar(text):
    return bytes([len(text)]) + text.encode('utf-16-le')


def us_varchar(text):
    return struct.pack('<H', len(text)) + text.encode('utf-16-le')


def env_change(kind, new, old):
    body = bytes([kind]) + b_varchar(new) + b_varchar(old)
    return b'\xe3' + struct.pack('<H', len(body)) + body


def done(token, status, count=0):
    return bytes([token]) + struct.pack('<HHQ', status, 0, count)


def error(number, message):
    body = struct.pack('<iBB', number, 1, 16) + us_varchar(message) + b_varchar('sqlserver') + b_varchar('')
    body += struct.pack('<i', 1)
    return b'\xaa' + struct.pack('<H', len(body)) + body


class Reader:
    def __init__(self, data):
        self.data, self.pos = data, 0

    def take(self, n):
        chunk = self.data[self.pos:self.pos + n]
        self.pos += n
        return chunk

    def unpack(self, fmt):
        return struct.unpack(fmt, self.take(struct.calcsize(fmt)))[0]

    def plp(self):
        if self.unpack('<Q') == PLP_NULL:
            return None
        chunks = []
        while True:
            size = self.unpack('<I')
            if size == 0:
                return b''.join(chunks)
            chunks.append(self.take(size))

    def value(self):
        """One RPC parameter value, after its TYPE_INFO."""
        kind = self.unpack('B')
        fixed = {0x30: '<B', 0x32: '<B', 0x34: '<h', 0x38: '<i', 0x7F: '<q', 0x3E: '<d', 0x3B: '<f'}
        if kind in fixed:
            return self.unpack(fixed[kind])
        if kind == 0x1F:
            return None
        if kind in (0x26, 0x68, 0x6D):  # INTN, BITN, FLTN
            self.take(1)
            size = self.unpack('B')
            raw = self.take(size)
            if size == 0:
                return None
            if kind == 0x6D:
                return struct.unpack('<d' if size == 8 else '<f', raw)[0]
            return int.from_bytes(raw, 'little', signed=kind == 0x26)
        text = kind in (0xE7, 0xEF, 0xA7, 0xAF, 0x63, 0x23)
        if kind in (0xA5, 0xAD, 0xE7, 0xEF, 0xA7, 0xAF):
            maxlen = self.unpack('<H')
            if kind in (0xE7, 0xEF, 0xA7, 0xAF):
                self.take(5)
            if maxlen == PLP_MAX:
                raw = self.plp()
            else:
                size = self.unpack('<H')
                raw = None if size == 0xFFFF else self.take(size)
        elif kind in (0x22, 0x23, 0x63):  # IMAGE, TEXT, NTEXT
            self.take(4)
            if kind != 0x22:
                self.take(5)
            size = self.unpack('<i')
            raw = None if size == -1 else self.take(size)
        else:
            raise ValueError('parameter type 0x%02x is not supported' % kind)
        if raw is None or not text:
            return raw
        return raw.decode('utf-16-le' if kind in (0xE7, 0xEF, 0x63) else 'latin-1')


def skip_headers(reader):
    reader.take(reader.unpack('<I') - 4)


def rpc_call(payload):
    """The statement and its named parameters of an sp_executesql call."""
    reader = Reader(payload)
    skip_headers(reader)
    length = reader.unpack('<H')
    reader.take(2 if length == 0xFFFF else 2 * length)
    reader.take(2)
    values = []
    while reader.pos < len(reader.data):
        name = reader.take(2 * reader.unpack('B')).decode('utf-16-le')
        reader.take(1)
        values.append((name, reader.value()))
    statement = values[0][1]
    return statement, {name.lstrip('@'): value for name, value in values[2:]}


def column_type(declared, values):
    """TYPE_INFO of a result column, from its declared SQLite type, else from its values."""
    sample = next((v for v in values if v is not None), None)
    if 'INT' in declared:
        sample = 0
    elif any(word in declared for word in ('BLOB', 'IMAGE', 'BINARY')):
        sample = b''
    elif any(word in declared for word in ('CHAR', 'TEXT', 'CLOB')):
        sample = ''
    elif any(word in declared for word in ('REAL', 'FLOA', 'DOUB')):
        sample = 0.0
    if isinstance(sample, int) and not isinstance(sample, bool):
        return b'\x26\x04' if all(v is None or -2**31 <= v < 2**31 for v in values) else b'\x26\x08'
    if isinstance(sample, float):
        return b'\x6d\x08'
    if isinstance(sample, bytes):
        return b'\xa5\xff\xff'
    return b'\xe7\xff\xff' + COLLATION


def column_value(kind, value):
    if kind[0] in (0x26, 0x6D):
        if value is None:
            return b'\x00'
        size = kind[1]
        if kind[0] == 0x6D:
            return bytes([size]) + struct.pack('<d', value)
        return bytes([size]) + value.to_bytes(size, 'little', signed=True)
    if value is None:
        return struct.pack('<Q', PLP_NULL)
    raw = value if isinstance(value, bytes) else str(value).encode('utf-16-le')
    return struct.pack('<Q', len(raw)) + (struct.pack('<I', len(raw)) + raw if raw else b'') + b'\x00\x00\x00\x00'


def result_set(names, declared, rows):
    declared = declared if len(declared) == len(names) else [''] * len(names)
    kinds = [column_type(declared[i], [row[i] for row in rows]) for i in range(len(names))]
    out = b'\x81' + struct.pack('<H', len(names))
    for name, kind in zip(names, kinds):
        out += struct.pack('<IH', 0, 0x0001) + kind + b_varchar(name)
    for row in rows:
        out += b'\xd1' + b''.join(column_value(kind, value) for kind, value in zip(kinds, row))
    return out


class Session(socketserver.BaseRequestHandler):
    def setup(self):
        self.packet_size = 4096
        self.db = sqlite3.connect(self.server.database, isolation_level=None)

    def finish(self):
        self.db.close()

    def receive(self):
        kind, message = None, b''
        while True:
            header = self.read(8)
            if header is None:
                return None, None
            kind, status, length = struct.unpack('>BBH', header[:4])
            message += self.read(length - 8)
            if status & 0x01:
                return kind, message

    def read(self, n):
        data = b''
        while len(data) < n:
            chunk = self.request.recv(n - len(data))
            if not chunk:
                return None
            data += chunk
        return data

    def send(self, payload):
        room = self.packet_size - 8
        for start in range(0, max(len(payload), 1), room):
            chunk = payload[start:start + room]
            last = start + room >= len(payload)
            self.request.sendall(struct.pack('>BBHHBB', REPLY, 1 if last else 0, len(chunk) + 8, 0, 1, 0) + chunk)

    def handle(self):
        while True:
            kind, message = self.receive()
            if kind is None:
                return
            if kind == PRELOGIN:
                self.send(self.prelogin())
            elif kind == LOGIN7:
                self.send(self.login(message))
            elif kind == SQL_BATCH:
                reader = Reader(message)
                skip_headers(reader)
                self.send(self.execute(reader.data[reader.pos:].decode('utf-16-le'), {}, False))
            elif kind == RPC:
                try:
                    statement, parameters = rpc_call(message)
                except ValueError as refused:
                    self.send(error(8016, str(refused)) + done(0xFE, DONE_ERROR))
                    continue
                self.send(self.execute(statement, parameters, True))
            else:
                self.send(done(0xFD, 0))

    def prelogin(self):
        options = [(0, bytes([15, 0, 0x07, 0xD0, 0, 0])), (1, b'\x02'), (2, b'\x00'), (4, b'\x00')]
        offset = 5 * len(options) + 1
        head, body = b'', b''
        for token, data in options:
            head += struct.pack('>BHH', token, offset + len(body), len(data))
            body += data
        return head + b'\xff' + body

    def login(self, message):
        self.packet_size = struct.unpack_from('<I', message, 8)[0] or 4096
        offset, length = struct.unpack_from('<HH', message, 68)
        database = message[offset:offset + 2 * length].decode('utf-16-le') or 'FPSDK'
        ack = b'\x01\x74\x00\x00\x04' + b_varchar('sqlserver') + bytes([15, 0, 0, 0])
        return (env_change(1, database, 'master') + env_change(2, 'us_english', '')
                + b'\xe3' + struct.pack('<H', 8) + b'\x07\x05' + COLLATION + b'\x00'
                + b'\xad' + struct.pack('<H', len(ack)) + ack
                + env_change(4, str(self.packet_size), str(self.packet_size)) + done(0xFD, 0))

    def execute(self, statement, parameters, in_procedure):
        try:
            cursor = self.db.execute(statement, parameters)
            if cursor.description is not None:
                rows = cursor.fetchall()
                out = result_set([column[0] for column in cursor.description], self.declared(statement, parameters), rows)
                count = len(rows)
            else:
                out, count = b'', max(cursor.rowcount, 0)
        except sqlite3.IntegrityError as refused:
            return self.failed(2627, str(refused), in_procedure)
        except sqlite3.Error as refused:
            return self.failed(102, str(refused), in_procedure)
        if in_procedure:
            return out + done(0xFF, DONE_COUNT | DONE_MORE, count) + b'\x79' + struct.pack('<i', 0) + done(0xFE, 0)
        return out + done(0xFD, DONE_COUNT, count)

    def declared(self, statement, parameters):
        """The declared column types of a query, read through a temporary view; [] where none can be made."""
        if parameters:
            return []
        try:
            self.db.execute('CREATE TEMP VIEW standin_columns AS ' + statement.strip().rstrip(';'))
        except sqlite3.Error:
            return []
        try:
            return [column[2].upper() for column in self.db.execute('PRAGMA table_info(standin_columns)')]
        finally:
            self.db.execute('DROP VIEW standin_columns')

    def failed(self, number, message, in_procedure):
        return error(number, message) + done(0xFE if in_procedure else 0xFD, DONE_ERROR)


class Server(socketserver.ThreadingTCPServer):
    daemon_threads = True
    allow_reuse_address = True


def main():
    port, database = int(sys.argv[1]), sys.argv[2]
    with sqlite3.connect(database) as db:
        db.execute(SCHEMA)
    server = Server(('127.0.0.1', port), Session)
    server.database = database
    print('SQL Server stand-in on 127.0.0.1:%d, storing in %s' % (port, database), flush=True)
    server.serve_forever()


if __name__ == '__main__':
    main()
