# Sourced by tests/run-tests.sh and stubs/start-wizard.sh: lays out the stand-ins the run needs.
# The report's symbol font: the code reads C:\windows\fonts\webdings.ttf, which MONO_IOMAP=all
# maps to /windows/fonts/webdings.ttf; a Debian font (fonts-dejavu-core) stands in for it.
if [ ! -f /windows/fonts/webdings.ttf ]; then
  mkdir -p /windows/fonts && cp /usr/share/fonts/truetype/dejavu/DejaVuSans.ttf /windows/fonts/webdings.ttf
fi
