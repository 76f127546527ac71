#!/usr/bin/env bash
# Starts one program, built by scripts/build.sh:
#   site   the demo web site stand-in (stubs/DemoSite), when it isn't up
#   cs     the demo site, then CS_Demo.exe
#   vb     the demo site, then VB_Demo.exe
#   setup  the setup example: commits CustomInstaller with run=1, then shows what the assistant stand-in recorded
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
export MONO_IOMAP=all TEMP=${TEMP:-/tmp}
site_up() { curl -s -o /dev/null http://localhost/TelreTia.net/demo/default.asp; }
start_site() {
	site_up && return
	cd "$root/stubs/DemoSite"
	nohup dotnet bin/Debug/net10.0/DemoSite.dll > site.log 2>&1 &
	echo $! > site.pid
	cd "$root"
	for i in $(seq 60); do site_up && return; sleep 0.5; done
	echo "The demo site did not start: see stubs/DemoSite/site.log" >&2
	exit 1
}
on_display() { if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a "$@"; fi; }
case "${1:-}" in
	site) start_site ;;
	cs) start_site; on_display mono "$root/001_CSDemo/src/bin/Debug/net48/CS_Demo.exe" ;;
	vb) start_site; on_display mono "$root/003_VBDemo/src/bin/Debug/net48/VB_Demo.exe" ;;
	setup)
		cd "$root/002_TelreTianetLibrarySetUp/example/bin/Debug/net48"
		rm -f TelreTia.net.Assistant.log
		mono SetUpExample.exe
		sleep 2
		echo "The assistant stand-in recorded: $(cat TelreTia.net.Assistant.log)" ;;
	*) echo "usage: scripts/start.sh site|cs|vb|setup" >&2; exit 2 ;;
esac
