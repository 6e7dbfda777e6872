#!/usr/bin/python3
# Stand-in for the program's update server (HTTP, htpFol) and exercise download server (FTP,
# ftpFol), which cannot be had. Debian's python3 http.server and python3-pyftpdlib serve the
# folder root/ beside this file on 127.0.0.1; the ports, user and password are the shipped values
# of htpFol, ftpFol, wID and wPassword in src/app.config. Start: /usr/bin/python3 stubs/server/start.py
# (an optional argument serves another folder instead of root/; the tests use it).
# root/dth2 holds what the program fetches: versione.txt (VerCheck: four version numbers, the
# exercise version, then the web message), the list files pathtitle.txt, pathsamp.txt and
# pathexer1-3.txt that frmDownload reads over FTP (one path per line, under Title/ or Exercises/),
# and the files they list, fetched over HTTP: a 4-bar bass exercise made and saved with the
# program, under the Vol.1 Standard ID, so that an unregistered copy opens it unlicensed; the
# sample (Exercises/Vol1/01_Standard/01_Sample/.../Sample01.hmn) is the same exercise saved as a
# sample under that name, which the program licenses, with the Modulation flag that all carry.
import functools
import os
import sys
import threading
from http.server import SimpleHTTPRequestHandler, ThreadingHTTPServer

from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer

root = sys.argv[1] if len(sys.argv) > 1 else os.path.join(os.path.dirname(os.path.abspath(__file__)), "root")
web = ThreadingHTTPServer(("127.0.0.1", 8080), functools.partial(SimpleHTTPRequestHandler, directory=root))
threading.Thread(target=web.serve_forever, daemon=True).start()
users = DummyAuthorizer()
users.add_user("dth2", "harmony", root)
FTPHandler.authorizer = users
FTPServer(("127.0.0.1", 2121), FTPHandler).serve_forever()
