#!/usr/bin/env python3
"""Stand-in for the web sites the program talks to, for runs and tests on a closed machine.

Runs as an HTTP proxy on 127.0.0.1 (point http_proxy at it), so the code's addresses stay as
they are. It answers as:
  www.goear.com    search.php?q=KEY&p=PAGE (also as a UTF-8 POST body), tracker758.php?f=ID  (from songs.txt)
  www.mp3tube.net  rss.php                                        (from songs.txt)
  www.support-service.example  licence/check.php: the licence server, which refuses every
                   registration ("INVALID")
Any other request is served as a static file from the folder given with --files.
Usage: server.py PORT [--files DIR]
"""
import html, os, sys, urllib.parse
from http.server import ThreadingHTTPServer, SimpleHTTPRequestHandler

HERE = os.path.dirname(os.path.abspath(__file__))
PER_PAGE = 3


def songs():
    with open(os.path.join(HERE, "songs.txt"), encoding="utf-8") as f:
        return [l.rstrip("\n").split("|") for l in f if l.strip() and not l.startswith("#")]


def search(query):
    words = query.get("q", [""])[0].lower().split()
    page = int(query.get("p", ["0"])[0] or 0)
    hits = [s for s in songs() if words and all(w in (s[1] + " " + s[2]).lower().replace(":", " ").split() for w in words)]
    hits = hits[page * PER_PAGE:(page + 1) * PER_PAGE]
    rows = "".join('<li><div class="song"><a title="%s" href="%s">%s</a></div><div class="info">%s</div></li>\n'
                   % (html.escape(t), "listen/%s/%s" % (i, t.lower().replace(" ", "-")) if i else "",
                      html.escape(t), html.escape(d)) for i, t, d in hits)
    return "<html><body><h1>Search</h1>\n<ul>\n%s</ul></body></html>" % (rows or "<p>No results</p>\n")


def tracker(query):
    wanted = query.get("f", [""])[0]
    for i, t, d in songs():
        if i and i == wanted:
            return '<songs><song path="http://www.goear.com/files/%s.mp3" title="%s"/></songs>' % (i, html.escape(t))
    return "<songs></songs>"


def rss(query):
    items = "".join('<item title="%s" description="%s" link="http://www.goear.com/listen/%s/"/>\n'
                    % (html.escape(t), html.escape(d), i) for i, t, d in songs() if i and t)
    return '<?xml version="1.0"?>\n<root>\n%s</root>' % items


def licence(query):
    return "INVALID"


SITES = {("www.support-service.example", "/licence/check.php"): licence,
         ("www.goear.com", "/search.php"): search, ("www.goear.com", "/tracker758.php"): tracker,
         ("www.mp3tube.net", "/rss.php"): rss}


class Handler(SimpleHTTPRequestHandler):
    def answer(self, body=""):
        url = urllib.parse.urlsplit(self.path)
        host = url.hostname or (self.headers.get("Host") or "").split(":")[0]
        site = SITES.get((host, url.path))
        if site is None:
            self.path = url.path + ("?" + url.query if url.query else "")
            return SimpleHTTPRequestHandler.do_GET(self)
        body = site(urllib.parse.parse_qs(url.query + "&" + body)).encode("utf-8")
        self.send_response(200)
        self.send_header("Content-Type", "text/html; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)

    def do_POST(self):
        self.answer(self.rfile.read(int(self.headers.get("Content-Length") or 0)).decode("utf-8", "replace"))

    def do_GET(self):
        self.answer()

    def log_message(self, *args):
        pass


if __name__ == "__main__":
    files = sys.argv[sys.argv.index("--files") + 1] if "--files" in sys.argv else os.getcwd()
    handler = lambda *a, **k: Handler(*a, directory=files, **k)
    ThreadingHTTPServer(("127.0.0.1", int(sys.argv[1])), handler).serve_forever()
