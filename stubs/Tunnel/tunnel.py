#!/usr/bin/env python3
"""Stands in for the local "tunnel" web service (tunnel.asmx) that the signer's Tunnel class posts
to at http://localhost:49754/tunnel.asmx/<Action>, the actions Alive, Echo, AppSettings, Advanced,
CreateSchema and WriteSettings.

Each request is kept as a file <seq>_<Action>.txt (its body, form-decoded when it is urlencoded) in the folder named by the
environment setting TUNNEL_STORE (default /tmp/tunnel-store). The settings bodies
("Body=;MASTER_ID=1;name=value;...") of AppSettings and WriteSettings are kept by name in
settings_<MASTER_ID>.json, and CreateSchema keeps the names of the last settings as the columns
of schema_<MASTER_ID>.txt. Answers are ASMX-style XML strings.
"""
import json
import os
import sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import unquote_plus
from xml.sax.saxutils import escape

PORT = int(os.environ.get("TUNNEL_PORT", "49754"))
STORE = os.environ.get("TUNNEL_STORE", "/tmp/tunnel-store")
ACTIONS = ("Alive", "Echo", "AppSettings", "Advanced", "CreateSchema", "WriteSettings")


def parse_settings(body):
    """'Body=;a=1;b=2' gives {'a': '1', 'b': '2'}; a value runs to the next ';'."""
    pairs = {}
    for part in body.split(";")[1:]:
        name, _, value = part.partition("=")
        pairs[name] = value
    return pairs


def settings_file(master_id):
    return os.path.join(STORE, "settings_%s.json" % master_id)


class Tunnel(BaseHTTPRequestHandler):
    protocol_version = "HTTP/1.1"

    def do_POST(self):
        prefix = "/tunnel.asmx/"
        action = self.path[len(prefix):] if self.path.startswith(prefix) else ""
        if action not in ACTIONS:
            return self.answer(404, "unknown action " + self.path)
        body = self.rfile.read(int(self.headers.get("Content-Length") or 0)).decode("utf-8", "replace")
        if self.headers.get("Content-Type", "").startswith("application/x-www-form-urlencoded"):
            body = unquote_plus(body)
        os.makedirs(STORE, exist_ok=True)
        seq = len([f for f in os.listdir(STORE) if f[:1].isdigit()]) + 1
        with open(os.path.join(STORE, "%04d_%s.txt" % (seq, action)), "w", encoding="utf-8") as f:
            f.write(body)
        settings = parse_settings(body)
        master_id = settings.get("MASTER_ID", "1")
        if action in ("AppSettings", "WriteSettings"):
            with open(settings_file(master_id), "w", encoding="utf-8") as f:
                json.dump(settings, f, ensure_ascii=False, indent=1)
            return self.answer(200, "%d settings kept" % len(settings))
        if action == "CreateSchema":
            if not os.path.exists(settings_file(master_id)):
                return self.answer(500, "no settings for MASTER_ID " + master_id)
            with open(settings_file(master_id), encoding="utf-8") as f:
                names = list(json.load(f))
            with open(os.path.join(STORE, "schema_%s.txt" % master_id), "w", encoding="utf-8") as f:
                f.write("\n".join(names) + "\n")
            return self.answer(200, "schema of %d columns" % len(names))
        if action == "Echo":
            return self.answer(200, body)
        if action == "Advanced":
            return self.answer(200, "")
        return self.answer(200, "true")

    def answer(self, status, text):
        data = ('<?xml version="1.0" encoding="utf-8"?>\n<string xmlns="http://tempuri.org/">%s</string>'
                % escape(text)).encode("utf-8")
        self.send_response(status)
        self.send_header("Content-Type", "text/xml; charset=utf-8")
        self.send_header("Content-Length", str(len(data)))
        self.end_headers()
        self.wfile.write(data)

    def log_message(self, fmt, *args):
        sys.stderr.write("tunnel: " + fmt % args + "\n")


if __name__ == "__main__":
    ThreadingHTTPServer(("127.0.0.1", PORT), Tunnel).serve_forever()
