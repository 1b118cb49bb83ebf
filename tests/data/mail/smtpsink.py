# SMTP sink for the mail tests: aiosmtpd on 127.0.0.1:PORT, AUTH LOGIN as USER/PASS; appends what it receives to OUTFILE.
import sys, time
from aiosmtpd.controller import Controller
from aiosmtpd.smtp import AuthResult

port, out, user, pw = int(sys.argv[1]), sys.argv[2], sys.argv[3], sys.argv[4]

class Sink:
    async def handle_DATA(self, server, session, envelope):
        with open(out + ".part", "w") as f:
            f.write("MAIL FROM: %s\nRCPT TO: %s\nAUTH: %s\n%s" % (envelope.mail_from, ",".join(envelope.rcpt_tos),
                    session.authenticated, envelope.content.decode("ascii", "replace")))
        import os; os.replace(out + ".part", out)
        return "250 OK"

def check(server, session, envelope, mechanism, data):
    return AuthResult(success=data.login.decode() == user and data.password.decode() == pw)

c = Controller(Sink(), hostname="127.0.0.1", port=port, authenticator=check, auth_require_tls=False)
c.start()
try:
    while True:
        time.sleep(1)
finally:
    c.stop()
