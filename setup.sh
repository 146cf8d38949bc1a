#!/bin/bash
# Installs the Debian packages that the build, the start and the tests need (run as root).
set -e
apt-get update -q
DEBIAN_FRONTEND=noninteractive apt-get install -y -q mono-complete mono-fastcgi-server4 nginx postgresql \
    binutils-mingw-w64-x86-64 python3-aiosmtpd curl
