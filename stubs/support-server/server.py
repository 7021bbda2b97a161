#!/usr/bin/env python3
"""Stand-in for the vendor's support server, which receives error reports by HTTP POST.

Run: python3 stubs/support-server/server.py [PORT] [FILE]
It listens on 127.0.0.1:PORT (default 8089), answers each POST with 200 OK, prints what arrived
and, with FILE, appends each report's body to that file. Point the program's HTTP proxy at it
(for Mono: http_proxy=http://127.0.0.1:PORT) so the report address in the code reaches it.
"""
import sys
from http.server import BaseHTTPRequestHandler, HTTPServer


class ReportHandler(BaseHTTPRequestHandler):
    def do_POST(self):
        body = self.rfile.read(int(self.headers.get("Content-Length", 0)))
        print("report for %s (%d bytes)" % (self.path, len(body)), flush=True)
        print(body.decode("utf-8", "replace"), flush=True)
        if len(sys.argv) > 2:
            with open(sys.argv[2], "ab") as log:
                log.write(body + b"\n")
        self.send_response(200)
        self.send_header("Content-Type", "text/plain")
        self.send_header("Content-Length", "2")
        self.end_headers()
        self.wfile.write(b"OK")


if __name__ == "__main__":
    port = int(sys.argv[1]) if len(sys.argv) > 1 else 8089
    server = HTTPServer(("127.0.0.1", port), ReportHandler)
    print("support server stand-in on 127.0.0.1:%d" % port, flush=True)
    server.serve_forever()
