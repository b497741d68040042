"""Starts a local FTP server (pyftpdlib, from Debian's python3-pyftpdlib) for Directory FTP to send to:
plain FTP, or explicit FTPS (AUTH TLS) with --cert and --key, PEM files of its certificate and key."""
import argparse

from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler, TLS_FTPHandler
from pyftpdlib.servers import FTPServer

args = argparse.ArgumentParser()
args.add_argument("--port", type=int, default=2121)
args.add_argument("--root", required=True)
args.add_argument("--user", default="ftpuser")
args.add_argument("--password", default="ftppass")
args.add_argument("--cert")
args.add_argument("--key")
o = args.parse_args()
authorizer = DummyAuthorizer()
authorizer.add_user(o.user, o.password, o.root, perm="elradfmwMT")
handler = TLS_FTPHandler if o.cert else FTPHandler
handler.authorizer = authorizer
if o.cert:
    handler.certfile = o.cert
    handler.keyfile = o.key
FTPServer(("127.0.0.1", o.port), handler).serve_forever()
