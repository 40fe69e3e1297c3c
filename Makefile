# Builds the driver stand-in, the program and its tests (see README.md).
export LD_LIBRARY_PATH := $(CURDIR)/stubs
STUB = stubs/libmid2250.so
RUNNER = $(shell dotnet nuget locals global-packages --list | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe

$(STUB): stubs/mid2250.c
	gcc -shared -fPIC -Wall -o $@ $<

test: $(STUB)
	dotnet build tests/BoardCapture.Tests.vbproj
	xvfb-run -a mono $(RUNNER) tests/bin/Debug/net48/BoardCapture.Tests.dll -parallel none

run: $(STUB)
	dotnet build src/BoardCapture.vbproj
	mono src/bin/Debug/net48/BoardCapture.exe

.PHONY: test run
