#!/usr/bin/env python3
"""Stand-in for the feed servers that FrMain reads, which this machine can't reach.

An HTTP proxy on 127.0.0.1: for each requested URL it serves the file DATA/<host>/<path> (a path
ending in "/" serves its "index"), read anew on every request, and 404 otherwise. Editing a file
is how the feed changes. Start it, then point the program at it with http_proxy:
    python3 stubs/feeds/proxy.py PORT [DATA]        (DATA defaults to stubs/feeds/data)
"""
import os
import sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import urlsplit

DATA = sys.argv[2] if len(sys.argv) > 2 else os.path.join(os.path.dirname(os.path.abspath(__file__)), "data")


class Feed(BaseHTTPRequestHandler):
    def do_GET(self):
        url = urlsplit(self.path)
        host = url.hostname or self.headers.get("Host", "").split(":")[0]
        path = url.path + ("index" if url.path.endswith("/") else "")
        name = os.path.join(DATA, host, path.lstrip("/"))
        if not os.path.isfile(name):
            self.send_error(404)
            return
        with open(name, "rb") as f:
            body = f.read()
        self.send_response(200)
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


ThreadingHTTPServer(("127.0.0.1", int(sys.argv[1])), Feed).serve_forever()
