#!/usr/bin/env python3
"""Stand-in for the licence server that ServerSecurity's Registered act asks (the RegUrl key of its
config, http://127.0.0.1:60001/ by default). It refuses every request; it makes no key and lets
no registration pass. Usage: licence-server.py [PORT]"""
import http.server
import sys


class Refuse(http.server.BaseHTTPRequestHandler):
    def refuse(self):
        body = "Err授权服务器拒绝了注册：帐号或密码无效".encode("utf-8")
        self.send_response(403)
        self.send_header("Content-Type", "text/plain; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)

    do_GET = do_POST = refuse


port = int(sys.argv[1]) if len(sys.argv) > 1 else 60001
http.server.ThreadingHTTPServer(("127.0.0.1", port), Refuse).serve_forever()
