#!/usr/bin/env bash
# Installs what a fresh Debian machine lacks to build, test and serve the page.
set -euo pipefail
export DEBIAN_FRONTEND=noninteractive
apt-get update -qq
apt-get install -y -qq mono-devel postgresql llvm-14 mono-fastcgi-server4 nginx-light >/dev/null
