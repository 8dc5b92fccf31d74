"""Stand-in for the SQL Server that holds the fax server's logs. It speaks enough TDS for Mono's
SqlClient: PRELOGIN (no encryption), LOGIN7 (any user), SQL batches and RPC calls of
sp_executesql with parameters. Statements run on a SQLite database made anew from a seed script
at start; every column comes back as NVARCHAR.
Usage: sqlserver.py PORT DATABASE_FILE SEED_SCRIPT"""
import os
import socketserver
import sqlite3
import struct
import sys

PORT, DB, SEED = int(sys.argv[1]), sys.argv[2], sys.argv[3]
COLLATION = bytes([0x09, 0x04, 0xD0, 0x00, 0x34])
PACKET = 4096


def b_varchar(text):
    data = text.encode("utf-16-le")
    return bytes([len(text)]) + data


def token(kind, body):
    return bytes([kind]) + struct.pack("<H", len(body)) + body


def done(status=0x10, count=0):
    return b"\xFD" + struct.pack("<HHQ", status, 0, count)


def error(message):
    body = (struct.pack("<iBB", 50000, 1, 16) + struct.pack("<H", len(message)) + message.encode("utf-16-le")
            + b_varchar("faxlog") + b_varchar("") + struct.pack("<i", 1))
    return token(0xAA, body) + done(0x02)


def results(cursor):
    names = [d[0] for d in cursor.description or []]
    if not names:
        return done(0x10, max(cursor.rowcount, 0))
    out = b"\x81" + struct.pack("<H", len(names))
    for name in names:
        out += struct.pack("<IH", 0, 1) + b"\xE7" + struct.pack("<H", 8000) + COLLATION + b_varchar(name)
    count = 0
    for row in cursor.fetchall():
        out += b"\xD1"
        for value in row:
            if value is None:
                out += b"\xFF\xFF"
            else:
                data = str(value).encode("utf-16-le")[:8000]
                out += struct.pack("<H", len(data)) + data
        count += 1
    return out + done(0x10, count)


def skip_all_headers(data):
    return data[struct.unpack_from("<I", data, 0)[0]:]


def read_value(data, pos):
    """One RPC parameter value of the TYPE_INFO at pos; returns (value, new position)."""
    kind = data[pos]
    pos += 1
    if kind in (0xE7, 0xEF, 0xA7, 0xAF):
        maxlen = struct.unpack_from("<H", data, pos)[0]
        pos += 2 + 5
        text = kind in (0xE7, 0xEF)
        if maxlen == 0xFFFF:  # PLP chunks
            total = struct.unpack_from("<Q", data, pos)[0]
            pos += 8
            if total == 0xFFFFFFFFFFFFFFFF:
                return None, pos
            raw = b""
            while True:
                size = struct.unpack_from("<I", data, pos)[0]
                pos += 4
                if size == 0:
                    break
                raw += data[pos:pos + size]
                pos += size
        else:
            size = struct.unpack_from("<H", data, pos)[0]
            pos += 2
            if size == 0xFFFF:
                return None, pos
            raw = data[pos:pos + size]
            pos += size
        return raw.decode("utf-16-le" if text else "latin-1"), pos
    raise ValueError("parameter type 0x%02X is not supported" % kind)


def rpc(data):
    data = skip_all_headers(data)
    pos = 0
    if struct.unpack_from("<H", data, 0)[0] == 0xFFFF:
        proc = struct.unpack_from("<H", data, 2)[0]
        pos = 4
    else:
        length = struct.unpack_from("<H", data, 0)[0]
        proc = data[2:2 + length * 2].decode("utf-16-le").lower()
        pos = 2 + length * 2
    if proc not in (10, "sp_executesql"):
        raise ValueError("only sp_executesql is supported")
    pos += 2
    values = []
    while pos < len(data) and data[pos] not in (0x80, 0xFF, 0xFE):
        name = data[pos + 1:pos + 1 + data[pos] * 2].decode("utf-16-le")
        pos += 1 + data[pos] * 2 + 1
        value, pos = read_value(data, pos)
        values.append((name, value))
    statement = values[0][1]
    parameters = {name.lstrip("@"): value for name, value in values[2:]}
    return statement, parameters


class Handler(socketserver.BaseRequestHandler):
    def receive(self):
        message = b""
        while True:
            header = self.recv_exact(8)
            if not header:
                return None, None
            kind, status, length = header[0], header[1], struct.unpack(">H", header[2:4])[0]
            message += self.recv_exact(length - 8)
            if status & 0x01:
                return kind, message

    def recv_exact(self, size):
        data = b""
        while len(data) < size:
            chunk = self.request.recv(size - len(data))
            if not chunk:
                return b""
            data += chunk
        return data

    def send(self, payload):
        chunks = [payload[i:i + PACKET - 8] for i in range(0, len(payload), PACKET - 8)] or [b""]
        for number, chunk in enumerate(chunks, 1):
            status = 0x01 if number == len(chunks) else 0x00
            self.request.sendall(struct.pack(">BBHHBB", 0x04, status, len(chunk) + 8, 0, number % 256, 0) + chunk)

    def handle(self):
        database = sqlite3.connect(DB)
        while True:
            kind, data = self.receive()
            if kind is None:
                return
            if kind == 0x12:  # PRELOGIN
                options = [(0x00, bytes([16, 0, 0, 0, 0, 0])), (0x01, b"\x02"), (0x02, b"\x00"), (0x03, b""), (0x04, b"\x00")]
                offset, head, body = 5 * len(options) + 1, b"", b""
                for option, value in options:
                    head += struct.pack(">BHH", option, offset + len(body), len(value))
                    body += value
                self.send(head + b"\xFF" + body)
            elif kind == 0x10:  # LOGIN7
                feature_ext = len(data) > 27 and data[27] & 0x10
                reply = token(0xE3, b"\x01" + b_varchar("faxlog") + b_varchar("master"))
                reply += token(0xE3, b"\x07" + bytes([5]) + COLLATION + b"\x00")
                reply += token(0xAD, b"\x01" + bytes([0x74, 0, 0, 4]) + b_varchar("Microsoft SQL Server") + bytes([16, 0, 0, 0]))
                reply += token(0xE3, b"\x04" + b_varchar(str(PACKET)) + b_varchar(str(PACKET)))
                if feature_ext:
                    reply += b"\xAE\xFF"
                self.send(reply + done(0))
            elif kind in (0x01, 0x03):  # SQL batch, RPC
                try:
                    if kind == 0x01:
                        statement, parameters = skip_all_headers(data).decode("utf-16-le"), {}
                    else:
                        statement, parameters = rpc(data)
                    cursor = database.execute(statement, parameters)
                    reply = results(cursor)
                    database.commit()
                except (sqlite3.Error, ValueError, IndexError, struct.error) as problem:
                    reply = error(str(problem))
                self.send(reply)


if os.path.exists(DB):
    os.remove(DB)
with sqlite3.connect(DB) as seed, open(SEED, encoding="utf-8") as script:
    seed.executescript(script.read())
socketserver.ThreadingTCPServer.allow_reuse_address = True
socketserver.ThreadingTCPServer(("127.0.0.1", PORT), Handler).serve_forever()
