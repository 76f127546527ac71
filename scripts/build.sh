#!/usr/bin/env bash
# Installs what is missing (Debian's packages, as root; NuGet restores with the build), then builds everything.
set -euo pipefail
cd "$(dirname "$0")/.."
missing=""
for package in mono-complete xvfb xauth chromium chromium-driver curl; do
	dpkg -s "$package" > /dev/null 2>&1 || missing="$missing $package"
done
if [ -n "$missing" ]; then
	apt-get update -qq
	DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing > /dev/null
fi
dotnet build TelreTia.net.slnx -v quiet -nologo
