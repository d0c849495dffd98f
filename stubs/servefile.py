#!/usr/bin/env python3
# Stand-in for the web pages a program fetches (news feeds, a version-check page): serves the one
# file it is given, whatever path is asked for, on 127.0.0.1 at the port it is given (0 = any free
# port). Prints the port on its first line. The file is read at each request, so it may change.
# Usage: python3 stubs/servefile.py PORT FILE
import http.server, sys

port, path = int(sys.argv[1]), sys.argv[2]


class Handler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        with open(path, 'rb') as f:
            data = f.read()
        self.send_response(200)
        self.send_header('Content-Length', str(len(data)))
        self.end_headers()
        self.wfile.write(data)

    def log_message(self, *args):
        pass


server = http.server.HTTPServer(('127.0.0.1', port), Handler)
print(server.server_address[1], flush=True)
server.serve_forever()
