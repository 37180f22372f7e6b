#!/usr/bin/env python3
# Stand-in for the DVX download server (Package.DownloadDir, www.dvx-home.example/dvx/download/), for
# this project: no run may call the real host. DVX reaches it as its HTTP proxy (Settings > Advanced:
# proxy domain 127.0.0.1, proxy port as printed), so VBLib's Download sends it the full package URL.
# A request for <name>.zip is answered with a zip made at that moment from the folder files/<name>/
# (entries under "<name>/"); another file that exists in files/ is sent as it is; anything else is
# refused with 404. Usage: server.py [port] (0 or none: a free port); prints the port, logs requests.
import io, os, sys, zipfile
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import unquote, urlsplit

FILES = os.path.join(os.path.dirname(os.path.abspath(__file__)), 'files')


def make_zip(folder, name):
    data = io.BytesIO()
    with zipfile.ZipFile(data, 'w', zipfile.ZIP_DEFLATED) as z:
        for root, dirs, files in os.walk(folder):
            rel = os.path.relpath(root, folder)
            entry = name if rel == '.' else name + '/' + rel.replace(os.sep, '/')
            z.write(root, entry + '/')
            for f in sorted(files):
                z.write(os.path.join(root, f), entry + '/' + f)
    return data.getvalue()


class Handler(BaseHTTPRequestHandler):
    def do_GET(self):
        name = unquote(os.path.basename(urlsplit(self.path).path))
        path = os.path.join(FILES, name)
        body = None
        if name.lower().endswith('.zip') and os.path.isdir(path[:-4]):
            body = make_zip(path[:-4], name[:-4])
        elif name and os.path.isfile(path):
            with open(path, 'rb') as f:
                body = f.read()
        if body is None:
            self.send_error(404, 'No such download')
            return
        self.send_response(200)
        self.send_header('Content-Type', 'application/octet-stream')
        self.send_header('Content-Length', str(len(body)))
        self.end_headers()
        self.wfile.write(body)

    def log_message(self, fmt, *args):
        sys.stderr.write('%s\n' % (fmt % args))
        sys.stderr.flush()


server = ThreadingHTTPServer(('127.0.0.1', int(sys.argv[1]) if len(sys.argv) > 1 else 0), Handler)
print(server.server_address[1], flush=True)
server.serve_forever()
