#!/usr/bin/python3
# Local stand-in for the mail server that SyteRex (006) sends to: an SMTP server on 127.0.0.1
# (Debian's python3-aiosmtpd) that stores each message it receives as <time>.eml in a folder, with the
# envelope recipients (Bcc included) in an X-Envelope-To header on top.
#   /usr/bin/python3 stubs/smtp/smtp_standin.py PORT FOLDER
# It prints "ready" once it listens and runs until it is stopped.
import os
import sys
import time

from aiosmtpd.controller import Controller


class Bewaar:
    def __init__(self, map_):
        self.map = map_

    async def handle_DATA(self, server, session, envelope):
        naam = os.path.join(self.map, "%d.eml" % time.time_ns())
        with open(naam, "wb") as f:
            f.write(b"X-Envelope-To: " + ", ".join(envelope.rcpt_tos).encode() + b"\r\n")
            f.write(envelope.original_content)
        return "250 OK"


poort, map_ = int(sys.argv[1]), sys.argv[2]
os.makedirs(map_, exist_ok=True)
controller = Controller(Bewaar(map_), hostname="127.0.0.1", port=poort)
controller.start()
print("ready", flush=True)
try:
    while True:
        time.sleep(3600)
except KeyboardInterrupt:
    pass
controller.stop()
