#!/usr/bin/env bash
# Installs from Debian's packages what the toolbox, its tests and the stand-in server need here.
set -euo pipefail
missing=()
for p in mono-devel ca-certificates-mono libmono-system-web-extensions4.0-cil xvfb openssl curl; do
  dpkg -s "$p" >/dev/null 2>&1 || missing+=("$p")
done
if [ ${#missing[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${missing[@]}" >/dev/null
fi
