#!/usr/bin/python3
"""Stand-in for IIS's FTP site, the store the attachment page uploads patient files to.

pyftpdlib serves a folder with one user; the only change to its handler is IIS's answer to a MKD
whose parent folder is missing, which the page relies on to create the patient's folder first.
Usage: ftpserver.py ROOT PORT USER PASSWORD
"""
import os
import sys

from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer


class IISLikeHandler(FTPHandler):
    def ftp_MKD(self, path):
        if not os.path.isdir(os.path.dirname(path.rstrip("/"))):
            self.respond("550 The system cannot find the path specified.")
            return None
        return super().ftp_MKD(path)


def main():
    root, port, user, password = sys.argv[1:5]
    authorizer = DummyAuthorizer()
    authorizer.add_user(user, password, root, perm="elradfmw")
    IISLikeHandler.authorizer = authorizer
    IISLikeHandler.passive_ports = range(int(port) + 1, int(port) + 50)
    FTPServer(("127.0.0.1", int(port)), IISLikeHandler).serve_forever()


if __name__ == "__main__":
    main()
