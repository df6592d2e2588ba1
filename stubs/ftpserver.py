#!/usr/bin/python3
"""Local stand-in for the update FTP server, on pyftpdlib (Debian's python3-pyftpdlib).

Usage: ftpserver.py ROOT [PORT] [UPDATE_FILE]
Serves ROOT on 127.0.0.1 (port 21 by default) to the one user name and password that the updater
holds. Given UPDATE_FILE, it copies that file into ROOT and writes VERSIONS/AutoBackup.cfg naming it
as version 1.1.0. Downloads are slowed to 16 KB/s, so that a download can be stopped by hand.
"""
import os
import shutil
import sys

from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler, ThrottledDTPHandler
from pyftpdlib.servers import FTPServer

root = os.path.abspath(sys.argv[1])
port = int(sys.argv[2]) if len(sys.argv) > 2 else 21
os.makedirs(os.path.join(root, "VERSIONS"), exist_ok=True)
if len(sys.argv) > 3:
    name = os.path.basename(sys.argv[3])
    shutil.copy(sys.argv[3], os.path.join(root, name))
    with open(os.path.join(root, "VERSIONS", "AutoBackup.cfg"), "w") as cfg:
        cfg.write("1\n1\n0\n%s\n" % name)

class Handler(FTPHandler):
    def on_login(self, username):
        # Binary from the start, so that SIZE is answered before any TYPE command.
        self._current_type = "i"


authorizer = DummyAuthorizer()
authorizer.add_user("<FTP_USERNAME>", "<FTP_PASSWORD>", root, perm="elr")
ThrottledDTPHandler.write_limit = 16 * 1024
handler = Handler
handler.authorizer = authorizer
handler.dtp_handler = ThrottledDTPHandler
handler.passive_ports = range(60000, 60100)
FTPServer(("127.0.0.1", port), handler).serve_forever()
