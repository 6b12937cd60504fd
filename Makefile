# make: builds the scanner stand-in and every project; make test: also runs all tests (under Xvfb).
export MONO_IOMAP = all
PACKAGES = $(shell dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
XUNIT = $(PACKAGES)xunit.runner.console/2.9.3/tools/net48/xunit.console.exe

build: stubs/scanner/libBioNetACS.so
	dotnet build SDKSample.slnx

stubs/scanner/libBioNetACS.so: stubs/scanner/scanner.c
	gcc -Wall -O2 -shared -fPIC -o $@ $< -lm

test: build
	mono $(XUNIT) $(wildcard 00*/tests/bin/Debug/net48/*.Tests.dll) -noshadow

.PHONY: build test
