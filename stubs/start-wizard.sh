#!/bin/bash
# Starts the built wizard (out/run/Sage.UK.ZALVADOR.Migration.Wizard.exe) under Mono. Builds nothing.
# On $DISPLAY when it is set; otherwise on a new Xvfb display ($XVFB_DISPLAY, default :99),
# which stops when the wizard closes. The WPF stand-ins (stubs/Wpf/) are built into out/run.
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
RUN="$ROOT/out/run"
EXE=Sage.UK.ZALVADOR.Migration.Wizard.exe

if [ ! -f "$RUN/$EXE" ]; then
	echo "$RUN/$EXE not found: build first (see README)" >&2
	exit 1
fi

# The code's paths use backslashes.
export MONO_IOMAP=all

if [ -z "$DISPLAY" ]; then
	DISPLAY="${XVFB_DISPLAY:-:99}"
	export DISPLAY
	Xvfb "$DISPLAY" -screen 0 1280x800x24 -nolisten tcp >/dev/null 2>&1 &
	XVFB_PID=$!
	trap 'kill $XVFB_PID 2>/dev/null' EXIT INT TERM
	sleep 2
	echo "wizard on Xvfb display $DISPLAY (look: import -window root -display $DISPLAY shot.png)"
fi

source "$ROOT/stubs/prepare-run.sh"
cd "$RUN"
mono "$EXE" "$@"
