#!/usr/bin/env python3
"""Stand-in for the school's web servers (mail.school.example, thuiswerken.school.example):
serves each host's files from the folder named after that host. The program reaches it as its
HTTP proxy (http_proxy), so each request names the whole URL, host included.
Use: server.py PORT [FOLDER]; FOLDER is www beside this file unless given."""
import functools, http.server, os, sys, urllib.parse


class Handler(http.server.SimpleHTTPRequestHandler):
    def translate_path(self, path):
        url = urllib.parse.urlsplit(path)
        host = url.hostname or self.headers.get('Host', '').split(':')[0]
        return super().translate_path('/' + host + url.path)


folder = sys.argv[2] if len(sys.argv) > 2 else os.path.join(os.path.dirname(os.path.abspath(__file__)), 'www')
server = http.server.ThreadingHTTPServer(('127.0.0.1', int(sys.argv[1])), functools.partial(Handler, directory=folder))
server.serve_forever()
