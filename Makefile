# The program and its tests run under Mono in a Japanese locale, as the program's users run it,
# with the stand-in that lets Mono's SerialPort open a pty.
MONO := env LANG=ja_JP.UTF-8 LD_PRELOAD=$(CURDIR)/stubs/libptyioctl.so mono
OUT := src/bin/Debug/net48
TESTOUT := tests/bin/Debug/net48
PORT := $(shell sed -n 's/^PORTNUM=//p' src/1861Wedge.ini | tr -d '\r')
# Xvfb resets when its last client leaves; a connection that Windows Forms opens at that moment is
# dropped and every window then fails, so the server runs with -noreset.
XVFBRUN := xvfb-run -a -s "-screen 0 1280x1024x24 -noreset"
XVFB := $(if $(DISPLAY),,$(XVFBRUN))

.PHONY: build test run

stubs/libkernel32stub.so: stubs/kernel32.c
	cc -shared -fPIC -O2 -o $@ $<

stubs/libptyioctl.so: stubs/ptyioctl.c
	cc -shared -fPIC -O2 -o $@ $< -ldl

build: stubs/libkernel32stub.so stubs/libptyioctl.so
	dotnet build src -nologo -v q
	cp stubs/libkernel32stub.so $(OUT)/

test: build
	dotnet build tests -nologo -v q
	cp stubs/libkernel32stub.so $(TESTOUT)/
	cd $(TESTOUT) && $(XVFBRUN) $(MONO) xunit.console.exe 1861Wedge.Tests.dll -noappdomain -parallel none

# The reader stand-in answers on a pty linked under the shipped INI's port name, in the program's folder.
run: build
	cd $(OUT) && rm -f $(PORT) && { socat pty,link=$(PORT),raw,echo=0 EXEC:$(CURDIR)/stubs/reader.sh & \
	  while [ ! -e $(PORT) ]; do sleep 0.1; done; \
	  $(XVFB) $(MONO) 1861Wedge.exe; kill $$!; }
