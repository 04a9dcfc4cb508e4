# Stands in for the mail server the support desk page (DordezoSupportDesk.aspx) sends to: a plain SMTP server on
# 127.0.0.1 that accepts every message (no authentication, no TLS, no relaying) and keeps each one as a file.
#   python3 stubs/Smtp/smtp.py [port [folder]]      (defaults: 2525, .run/mail)
# Each message is written to <folder>/<time>-<n>.eml: the envelope (X-Mail-From, X-Rcpt-To) and the data as received.
import os, socketserver, sys, threading, time

PORT = int(sys.argv[1]) if len(sys.argv) > 1 else 2525
FOLDER = sys.argv[2] if len(sys.argv) > 2 else os.path.join(".run", "mail")
count = 0
lock = threading.Lock()


def keep(sender, recipients, data):
    global count
    with lock:
        count += 1
        name = os.path.join(FOLDER, "%s-%d.eml" % (time.strftime("%Y%m%d%H%M%S"), count))
    head = "X-Mail-From: %s\r\nX-Rcpt-To: %s\r\n" % (sender, ", ".join(recipients))
    with open(name, "wb") as f:
        f.write(head.encode() + data)


class Session(socketserver.StreamRequestHandler):
    def reply(self, line):
        self.wfile.write((line + "\r\n").encode())

    def handle(self):
        sender, recipients = "", []
        self.reply("220 127.0.0.1 SMTP ready")
        for raw in self.rfile:
            command = raw.decode("latin-1").strip()
            verb = command[:4].upper()
            if verb in ("EHLO", "HELO"):
                self.reply("250 127.0.0.1")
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
                keep(sender, recipients, b"".join(lines))
                self.reply("250 OK")
            elif verb == "QUIT":
                self.reply("221 Bye")
                return
            elif verb in ("RSET", "NOOP"):
                self.reply("250 OK")
            else:
                self.reply("502 Command not implemented")


class Server(socketserver.ThreadingTCPServer):
    allow_reuse_address = True
    daemon_threads = True


if __name__ == "__main__":
    os.makedirs(FOLDER, exist_ok=True)
    Server(("127.0.0.1", PORT), Session).serve_forever()
