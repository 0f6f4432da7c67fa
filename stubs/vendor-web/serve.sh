#!/bin/sh
# Stand-in for the vendor's web host, which serves the version file the program reads at start
# (VerCheck: http://www.vendor.example/dth2/versionj.txt). It serves this folder as static files
# on this machine's port 80; /etc/hosts must map www.vendor.example to 127.0.0.1 (see README).
# Usage: stubs/vendor-web/serve.sh [FOLDER]   (default: this folder)
exec python3 -m http.server 80 --bind 127.0.0.1 --directory "${1:-$(dirname "$0")}"
