#!/usr/bin/env python3
# Stand-in for the software update server that WebUpdate.VersionInfo asks (setting LastVersionInfoURL).
# Answers every GET/HEAD on 127.0.0.1 with 200 and the response headers the program reads:
# LatestMajorVersion, LatestMinorVersion, LatestVersionBuild, LatestVersionRevision and WhatsNew
# (each note a line, joined by '#', which the program turns into a new line). The body is not read.
# Usage: python3 update_server.py PORT VERSION [NOTE ...]   e.g. 8765 1.0.2.0 "Faster analysis" "New decks"
import sys
from http.server import BaseHTTPRequestHandler, HTTPServer

port, version, notes = int(sys.argv[1]), sys.argv[2].split("."), sys.argv[3:]


class Handler(BaseHTTPRequestHandler):
    def do_HEAD(self):
        self.send_response(200)
        for name, value in zip(("LatestMajorVersion", "LatestMinorVersion", "LatestVersionBuild",
                                "LatestVersionRevision"), version):
            self.send_header(name, value)
        self.send_header("WhatsNew", "#".join(notes))
        self.send_header("Content-Length", "0")
        self.end_headers()

    do_GET = do_HEAD


HTTPServer(("127.0.0.1", port), Handler).serve_forever()
