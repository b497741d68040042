"""Stand-in for the licence issuer web service (a licence server): a small SOAP endpoint on 127.0.0.1
that answers every request, IssueTrialKey and IssuePurchaseKey alike, with a SOAP fault. It always
refuses; it issues no key. Usage: python3 stubs/licenseissuer.py [port], port 8731 by default."""
import sys
from http.server import BaseHTTPRequestHandler, HTTPServer

FAULT = """<?xml version="1.0" encoding="utf-8"?>
<soap:Envelope xmlns:soap="http://schemas.xmlsoap.org/soap/envelope/"><soap:Body><soap:Fault>
<faultcode>soap:Server</faultcode><faultstring>{0} refused: this licence issuer stand-in issues no keys</faultstring>
</soap:Fault></soap:Body></soap:Envelope>"""


class Issuer(BaseHTTPRequestHandler):
    def do_POST(self):
        self.rfile.read(int(self.headers.get("Content-Length", 0)))
        action = self.headers.get("SOAPAction", "").strip('"').rsplit("/", 1)[-1] or "Request"
        body = FAULT.format(action).encode("utf-8")
        self.send_response(500)
        self.send_header("Content-Type", "text/xml; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


HTTPServer(("127.0.0.1", int(sys.argv[1]) if len(sys.argv) > 1 else 8731), Issuer).serve_forever()
