#!/usr/bin/env python3
# Stands in for the vendor's download servers (www.vendor.example, updates.example, www.reports.example), which
# cannot be had here. A static file server on loopback that is reached as an HTTP proxy: with http_proxy pointing
# at it, each request names the whole address (GET http://host/path), and the file is taken from <root>/<host>/<path>
# in the first root folder that holds it. GET and HEAD only.
#
#   python3 server.py PORT ROOT [ROOT ...]
import http.server
import os
import posixpath
import shutil
import sys
import urllib.parse


class Handler(http.server.BaseHTTPRequestHandler):
    roots = []

    def find(self):
        url = urllib.parse.urlsplit(self.path)
        host = (url.hostname or self.headers.get("Host", "").split(":")[0]).lower()
        path = posixpath.normpath(urllib.parse.unquote(url.path))
        if not host or path.startswith("..") or "/../" in path:
            return None
        for root in self.roots:
            candidate = os.path.join(root, host, path.lstrip("/"))
            if os.path.isfile(candidate):
                return candidate
        return None

    def answer(self, body):
        name = self.find()
        if name is None:
            self.send_error(404)
            return
        self.send_response(200)
        self.send_header("Content-Type", "application/octet-stream")
        self.send_header("Content-Length", str(os.path.getsize(name)))
        self.send_header("Last-Modified", self.date_time_string(int(os.path.getmtime(name))))
        self.end_headers()
        if body:
            with open(name, "rb") as f:
                shutil.copyfileobj(f, self.wfile)

    def do_GET(self):
        self.answer(True)

    def do_HEAD(self):
        self.answer(False)


if __name__ == "__main__":
    Handler.roots = [os.path.abspath(r) for r in sys.argv[2:]]
    server = http.server.ThreadingHTTPServer(("localhost", int(sys.argv[1])), Handler)
    print("download server on http://localhost:%s/ serving %s" % (sys.argv[1], ", ".join(Handler.roots)), flush=True)
    server.serve_forever()
