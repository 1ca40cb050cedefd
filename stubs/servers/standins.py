#!/usr/bin/env python3
"""Stand-ins on 127.0.0.1 for the outside servers Chronos talks to (nothing here is the real service):

- the update server behind Base.Updater.WebUpdater (port 8085): answers
  GET /getnewversion.php?clin=&appn=&maj=&min=&bui=&rev=[&cid=] with the XML reply the updater parses
  (newversion, minversion, changes, updatemode and the owm*/owf*/owuh overrides), taken from the
  [release] section of the release file it is given (read anew on every request; release.ini beside
  this file), and serves the files of its files folder (installers under /installer/<app>/<file>);
- the SMS provider's send script behind ApoSMS.Send (port 8086): GET /send.php?action=send&us=&pa=&tl=&tx=
  checks the login it was given and records the message (sms.log in the out folder, one JSON line each);
- an SMTP server for Base.Email.SendMail (port 2525): Python's smtpd receives the mail, each one is
  stored as NNNN.eml in <out>/mail;
- the FTP server of the updater's FTP route and of Base.FTP (off unless --ftp PORT; needs the Debian
  package python3-pyftpdlib, so run it with /usr/bin/python3): serves the files folder to the login
  --ftp-login, and answers SIZE in ASCII mode too, as vsftpd does (Mono's FtpWebRequest sends SIZE
  before any TYPE I).

python3 stubs/servers/standins.py [--update PORT] [--sms PORT] [--smtp PORT] [--ftp PORT] [--release FILE]
        [--files DIR] [--sms-login USER:PASSWORD] [--ftp-login USER:PASSWORD] [--out DIR] [--stdin]
(port 0: that stand-in stays off; --stdin: stop when standard input closes, as tests start it)
"""
import argparse, configparser, html, json, os, sys, threading, time, warnings
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import unquote, urlsplit

HERE = os.path.dirname(os.path.abspath(__file__))
ap = argparse.ArgumentParser(description=__doc__.split("\n\n")[0])
ap.add_argument("--update", type=int, default=8085)
ap.add_argument("--sms", type=int, default=8086)
ap.add_argument("--smtp", type=int, default=2525)
ap.add_argument("--ftp", type=int, default=0)
ap.add_argument("--release", default=os.path.join(HERE, "release.ini"))
ap.add_argument("--files", help="default: <out>/files")
ap.add_argument("--sms-login", default="musterfirma:sms2025")
ap.add_argument("--ftp-login", default="chronos:chronos")
ap.add_argument("--out", default="/tmp/chronos-standins")
ap.add_argument("--stdin", action="store_true")
args = ap.parse_args()
args.files = args.files or os.path.join(args.out, "files")
os.makedirs(args.out, exist_ok=True)
os.makedirs(args.files, exist_ok=True)


def query(path):
    """Query values as PHP's $_GET would have them, but a '+' stays (the program sends numbers as +49…)."""
    pairs = (p.split("=", 1) for p in urlsplit(path).query.split("&") if p)
    return {unquote(k): unquote(v[0]) if v else "" for k, *v in pairs}


class Handler(BaseHTTPRequestHandler):
    def answer(self, status, body, ctype="text/plain; charset=utf-8"):
        data = body if isinstance(body, bytes) else body.encode("utf-8")
        self.send_response(status)
        self.send_header("Content-Type", ctype)
        self.send_header("Content-Length", str(len(data)))
        self.end_headers()
        self.wfile.write(data)


class UpdateHandler(Handler):
    def do_GET(self):
        path = urlsplit(self.path).path
        if path.endswith("/getnewversion.php"):
            q = query(self.path)
            if not q.get("appn") or not q.get("maj", "").isdigit():
                return self.answer(400, "appn und maj fehlen")
            rel = configparser.ConfigParser(interpolation=None)
            if not rel.read(args.release, encoding="utf-8") or not rel.has_section("release"):
                return self.answer(500, "Keine Freigabe in " + args.release)
            # The updater HTML-decodes the whole reply before it parses the XML: text is escaped twice.
            esc = lambda s: html.escape(html.escape(s, quote=False), quote=False)
            items = "".join("<%s>%s</%s>" % (k, esc(v.strip()), k) for k, v in rel.items("release"))
            return self.answer(200, '<?xml version="1.0" encoding="utf-8"?><data>%s</data>' % items, "text/xml; charset=utf-8")
        file = os.path.normpath(os.path.join(args.files, unquote(path).lstrip("/")))
        if not file.startswith(os.path.normpath(args.files) + os.sep) or not os.path.isfile(file):
            return self.answer(404, "Nicht gefunden: " + path)
        with open(file, "rb") as f:
            self.answer(200, f.read(), "application/octet-stream")


class SmsHandler(Handler):
    sent = 0
    lock = threading.Lock()

    def do_GET(self):
        q = query(self.path)
        if not urlsplit(self.path).path.endswith("/send.php") or q.get("action") != "send":
            return self.answer(404, "Fehler: unbekannte Aktion")
        if "%s:%s" % (q.get("us", ""), q.get("pa", "")) != args.sms_login:
            return self.answer(401, "Fehler: Benutzername oder Passwort falsch.")
        if not q.get("tl") or not q.get("tx"):
            return self.answer(400, "Fehler: Empfänger oder Text fehlt.")
        with SmsHandler.lock:
            SmsHandler.sent += 1
            with open(os.path.join(args.out, "sms.log"), "a", encoding="utf-8") as f:
                f.write(json.dumps({"nr": SmsHandler.sent, "zeit": time.strftime("%Y-%m-%d %H:%M:%S"),
                                    "user": q["us"], "an": q["tl"], "text": q["tx"]}, ensure_ascii=False) + "\n")
        self.answer(200, "SMS an %s versendet (Nr. %d)." % (q["tl"], SmsHandler.sent))


for port, handler in ((args.update, UpdateHandler), (args.sms, SmsHandler)):
    if port:
        server = ThreadingHTTPServer(("127.0.0.1", port), handler)
        threading.Thread(target=server.serve_forever, daemon=True).start()

if args.ftp:
    from pyftpdlib.authorizers import DummyAuthorizer
    from pyftpdlib.handlers import FTPHandler
    from pyftpdlib.servers import FTPServer

    class Ftp(FTPHandler):
        def ftp_SIZE(self, path):
            kept, self._current_type = self._current_type, "i"
            try:
                return super().ftp_SIZE(path)
            finally:
                self._current_type = kept

    Ftp.authorizer = DummyAuthorizer()
    Ftp.authorizer.add_user(*args.ftp_login.split(":", 1), args.files, perm="elradfmw")
    threading.Thread(target=FTPServer(("127.0.0.1", args.ftp), Ftp).serve_forever, daemon=True).start()

if args.stdin:
    threading.Thread(target=lambda: (sys.stdin.read(), os._exit(0)), daemon=True).start()

if args.smtp:
    warnings.simplefilter("ignore", DeprecationWarning)
    import asyncore, smtpd

    class Sink(smtpd.SMTPServer):
        def process_message(self, peer, mailfrom, rcpttos, data, **kwargs):
            folder = os.path.join(args.out, "mail")
            os.makedirs(folder, exist_ok=True)
            name = os.path.join(folder, "%04d.eml" % (len(os.listdir(folder)) + 1))
            with open(name, "wb") as f:
                f.write(data)
            print("Mail von %s an %s: %s" % (mailfrom, ", ".join(rcpttos), name), flush=True)

    Sink(("127.0.0.1", args.smtp), None)
print("Stand-ins bereit: Update %d, SMS %d, SMTP %d, FTP %d, Ablage %s" % (args.update, args.sms, args.smtp, args.ftp, args.out), flush=True)
try:
    asyncore.loop() if args.smtp else threading.Event().wait()
except KeyboardInterrupt:
    pass
