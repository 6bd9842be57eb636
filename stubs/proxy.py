#!/usr/bin/env python3
# Stand-in for the update server, the version file host, the archive host and
# the font site: an HTTP proxy on 127.0.0.1 that answers CONNECT itself, ends
# TLS with the certificate that run.sh makes, and serves GET from the files in
# www/<host>/<path>; anything else is 404.
# Usage: proxy.py PORT CERT KEY
import os, ssl, sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import urlsplit

WWW = os.path.join(os.path.dirname(os.path.abspath(__file__)), "www")
port, cert, key = int(sys.argv[1]), sys.argv[2], sys.argv[3]
tls = ssl.SSLContext(ssl.PROTOCOL_TLS_SERVER)
tls.load_cert_chain(cert, key)


class Handler(BaseHTTPRequestHandler):
    host = None
    log_message = lambda *args: None

    def do_CONNECT(self):
        self.send_response(200)
        self.end_headers()
        inner = type("Inner", (Handler,), {"host": self.path.rsplit(":", 1)[0]})
        inner(tls.wrap_socket(self.connection, server_side=True), self.client_address, self.server)
        self.close_connection = True

    def do_GET(self):
        url = urlsplit(self.path)
        path = os.path.join(WWW, url.hostname or self.host, url.path.lstrip("/"))
        if not os.path.isfile(path):
            self.send_error(404)
            return
        with open(path, "rb") as f:
            body = f.read()
        self.send_response(200)
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


ThreadingHTTPServer(("127.0.0.1", port), Handler).serve_forever()
