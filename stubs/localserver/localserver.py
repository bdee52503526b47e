#!/usr/bin/python3
"""Stand-in for the suite's update, download and staff-app servers, on 127.0.0.1 only: serves the
files of a folder (GET and HEAD; the update checks and downloads) and keeps the body of every
POST (the staff-app upload, the e-mail address update) in FOLDER/ontvangen/, answering 200 "{}".

    /usr/bin/python3 localserver.py PORT FOLDER
"""
import functools, http.server, os, sys, time


class Handler(http.server.SimpleHTTPRequestHandler):
    def do_POST(self):
        body = self.rfile.read(int(self.headers.get('Content-Length', 0)))
        folder = os.path.join(self.directory, 'ontvangen')
        os.makedirs(folder, exist_ok=True)
        name = time.strftime('%Y%m%d-%H%M%S-') + str(time.time_ns() % 1000000) + '.txt'
        with open(os.path.join(folder, name), 'wb') as f:
            f.write(self.path.encode() + b'\n' + body)
        self.send_response(200)
        self.send_header('Content-Type', 'application/json')
        self.send_header('Content-Length', '2')
        self.end_headers()
        self.wfile.write(b'{}')


if __name__ == '__main__':
    handler = functools.partial(Handler, directory=sys.argv[2])
    http.server.ThreadingHTTPServer(('127.0.0.1', int(sys.argv[1])), handler).serve_forever()
