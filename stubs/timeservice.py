# Stand-in for the time service that trial.stamp reads (http://time-service.example/time.php):
# answers any request with the current Unix time in whole seconds. Reached as an HTTP proxy
# (http_proxy=http://127.0.0.1:PORT); the port is the first argument, 8642 if none.
import http.server, sys, time

class Handler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        body = str(int(time.time())).encode()
        self.send_response(200)
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)

http.server.ThreadingHTTPServer(("127.0.0.1", int(sys.argv[1]) if len(sys.argv) > 1 else 8642), Handler).serve_forever()
