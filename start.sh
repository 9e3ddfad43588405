#!/usr/bin/env bash
# Starts the pathway program (or the viewer with "viewer") under Mono, laid out so that it finds
# the R stand-in and a working directory. Build first with ./build-and-test.sh.
set -eu
cd "$(dirname "$0")"
app=out/KinGUII/bin
mkdir -p "$app" out/WorkingDir
cp -r KinGUIIv21/bin/Debug/net48/. "$app"/
ln -sfn ../stubs/R-host out/R-host
R CMD INSTALL --no-test-load -l stubs/R-host/library stubs/R-host/KineticEval >/dev/null 2>&1 || true
export MONO_IOMAP=all
exe=KinGUIIv21.exe
if [ "${1:-}" = viewer ]; then exe=KinGUIIResultViewer.exe; shift; fi
if [ -z "${DISPLAY:-}" ]; then
  exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$app/$exe" "$@"
fi
exec mono "$app/$exe" "$@"
