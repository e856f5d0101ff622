#!/usr/bin/env python3
"""Stand-in for the update server (the real one can't be had): a small static file server.

    python3 server.py PORT FOLDER

Serves FOLDER on 127.0.0.1:PORT. The updater asks for http://updates.example/...; run it with
http_proxy=http://127.0.0.1:PORT so that the request arrives here with the whole URL in its
request line, and the file is looked up by the URL's path alone.
"""
import functools, http.server, sys, urllib.parse


class Handler(http.server.SimpleHTTPRequestHandler):
    def translate_path(self, path):
        return super().translate_path(urllib.parse.urlsplit(path).path)


if __name__ == '__main__':
    port, folder = int(sys.argv[1]), sys.argv[2]
    server = http.server.ThreadingHTTPServer(('127.0.0.1', port), functools.partial(Handler, directory=folder))
    print(f'serving {folder} on 127.0.0.1:{port}', flush=True)
    server.serve_forever()
