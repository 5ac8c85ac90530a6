#!/usr/bin/python3
"""Stand-in for the maker's update server (ftp://updates.example, read by 005 UpdateManager).

Serves InfoFiles/UpdateInfo.xml, offering the given version of a program, by anonymous read-only
FTP on 127.0.0.1:21 (pyftpdlib, Debian package python3-pyftpdlib).
Usage: serve.py VERSION [PROGRAM]      e.g. serve.py 1.0.0.1 TPA3
"""
import os
import sys
import tempfile

from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer

version = sys.argv[1]
name = sys.argv[2] if len(sys.argv) > 2 else "TPA3"
major, minor, build, patch = (version.split(".") + ["0"] * 4)[:4]
root = tempfile.mkdtemp(prefix="update-server-")
os.mkdir(os.path.join(root, "InfoFiles"))
with open(os.path.join(root, "InfoFiles", "UpdateInfo.xml"), "w") as f:
    f.write(f'<?xml version="1.0" encoding="utf-8"?>\n<UpdateInfo><Programs><Program Name="{name}">'
            f'<MajorRelease Number="{major}"/><MinorRelease Number="{minor}"/><Build Number="{build}"/>'
            f'<PatchLevel Number="{patch}"/><Link Uri="ftp://127.0.0.1/"/></Program></Programs></UpdateInfo>\n')

authorizer = DummyAuthorizer()
authorizer.add_anonymous(root)
FTPHandler.authorizer = authorizer
FTPServer(("127.0.0.1", 21), FTPHandler).serve_forever()
