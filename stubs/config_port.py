"""Stand-in for the fax server's configuration port: answers the settings requests that
SettingsManagerClient sends over HTTP (a methodCall naming the setting, GET or SET, and for SET
the new value). It reads and writes the install folder's settings file; the answer carries the
setting's name and value as neighbouring elements, a fault for an unknown setting.
Usage: config_port.py PORT SETTINGS_FILE"""
import socketserver
import sys
import xml.etree.ElementTree as ET
from xml.sax.saxutils import escape

PORT, SETTINGS = int(sys.argv[1]), sys.argv[2]


def answer(request):
    call = ET.fromstring(request)
    name = (call.findtext("methodName") or "").strip()
    values = [v.text or "" for v in call.iter("value")]
    tree = ET.parse(SETTINGS)
    element = tree.getroot().find(".//" + name) if name.isidentifier() else None
    if element is None:
        return "<methodResponse><fault><faultString>unknown setting</faultString></fault></methodResponse>"
    if values and values[0].upper() == "SET" and len(values) > 1:
        element.text = values[1]
        tree.write(SETTINGS, encoding="utf-8", xml_declaration=True)
    return ("<methodResponse><params><param><name>%s</name><value>%s</value></param></params>"
            "</methodResponse>" % (escape(name), escape(element.text or "")))


class Handler(socketserver.StreamRequestHandler):
    def handle(self):
        headers = {}
        self.rfile.readline()
        while True:
            line = self.rfile.readline().decode("latin-1").strip()
            if not line:
                break
            key, _, value = line.partition(":")
            headers[key.strip().lower()] = value.strip()
        if headers.get("expect", "").lower() == "100-continue":
            self.wfile.write(b"HTTP/1.1 100 Continue\r\n\r\n")
        body = self.rfile.read(int(headers.get("content-length", "0")))
        reply = '<?xml version="1.0"?>' + answer(body)
        data = reply.encode("utf-8")
        self.wfile.write(("HTTP/1.1 200 OK\r\nContent-Type: text/xml\r\nContent-Length: %d\r\nConnection: close\r\n\r\n"
                          % len(data)).encode("ascii") + data)


socketserver.ThreadingTCPServer.allow_reuse_address = True
socketserver.ThreadingTCPServer(("127.0.0.1", PORT), Handler).serve_forever()
