#!/usr/bin/env python3
"""STAND-IN for the submission sites, which cannot be reached here.

A small HTTP proxy on 127.0.0.1: it answers proxied requests (the request line carries the
whole URL) from the files stubs/sites/<host>/<path> beside this script, and 404 for what it
does not hold. Point http_proxy at it. Usage: serve.py [port]; port 0 picks a free one. It
prints the port it listens on as its first line.
"""
import http.server
import os
import sys
from urllib.parse import urlsplit

ROOT = os.path.dirname(os.path.abspath(__file__))


class Handler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        url = urlsplit(self.path)
        path = os.path.normpath(os.path.join(ROOT, url.hostname or "", url.path.lstrip("/") or "index.html"))
        if url.hostname and path.startswith(ROOT + os.sep) and os.path.isfile(path):
            with open(path, "rb") as f:
                body = f.read()
            self.send_response(200)
        else:
            body = b"<html><head><title>Not found</title></head><body>404</body></html>"
            self.send_response(404)
        self.send_header("Content-Type", "text/html")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)

    def log_message(self, *args):
        pass


server = http.server.ThreadingHTTPServer(("127.0.0.1", int(sys.argv[1]) if len(sys.argv) > 1 else 8099), Handler)
print(server.server_address[1], flush=True)
server.serve_forever()
