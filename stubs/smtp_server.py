"""Stand-in for the mail server the support report goes to: a plain SMTP server on loopback that
keeps every message it receives as NNN.eml in the given folder.
Usage: smtp_server.py PORT FOLDER"""
import os
import socketserver
import sys

PORT, FOLDER = int(sys.argv[1]), sys.argv[2]


class Handler(socketserver.StreamRequestHandler):
    def reply(self, text):
        self.wfile.write((text + "\r\n").encode("ascii"))

    def handle(self):
        self.reply("220 localhost SMTP stand-in")
        sender, recipients = None, []
        for raw in self.rfile:
            command = raw.decode("latin-1").strip()
            verb = command[:4].upper()
            if verb in ("HELO", "EHLO"):
                self.reply("250 localhost")
            elif verb == "MAIL":
                sender, recipients = command[10:].strip(), []
                self.reply("250 OK")
            elif verb == "RCPT":
                recipients.append(command[8:].strip())
                self.reply("250 OK")
            elif verb == "DATA":
                self.reply("354 End data with <CR><LF>.<CR><LF>")
                lines = []
                for line in self.rfile:
                    if line in (b".\r\n", b".\n"):
                        break
                    lines.append(line[1:] if line.startswith(b"..") else line)
                name = os.path.join(FOLDER, "%03d.eml" % (len(os.listdir(FOLDER)) + 1))
                with open(name, "wb") as out:
                    out.write(b"".join(lines))
                self.reply("250 OK stored")
            elif verb == "QUIT":
                self.reply("221 Bye")
                return
            elif verb in ("RSET", "NOOP"):
                self.reply("250 OK")
            else:
                self.reply("502 Command not implemented")


socketserver.ThreadingTCPServer.allow_reuse_address = True
socketserver.ThreadingTCPServer(("127.0.0.1", PORT), Handler).serve_forever()
