#!/usr/bin/env bash
# Installs what a new machine lacks to build, run and test both programs: Mono's run time with
# Windows Forms, Data and Mono.Data.Sqlite, SQLite, Xvfb and xauth, from Debian's packages.
set -euo pipefail
packages=(mono-runtime mono-devel libmono-system-windows-forms4.0-cil libmono-system-data4.0-cil
  libmono-sqlite4.0-cil libmono-system-runtime-serialization4.0-cil libmono-system-xml-linq4.0-cil
  libmono-system-runtime4.0-cil libsqlite3-0 xvfb xauth)
missing=()
for p in "${packages[@]}"; do
  dpkg -s "$p" >/dev/null 2>&1 || missing+=("$p")
done
if [ ${#missing[@]} -gt 0 ]; then
  SUDO=""; [ "$(id -u)" -ne 0 ] && SUDO="sudo"
  $SUDO apt-get update -q
  DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y -q "${missing[@]}"
fi
