# make: builds the scanner stand-in and every project; make test: also runs all tests (under Xvfb).
SHELL = /bin/bash
export MONO_IOMAP = all
PACKAGES = $(shell dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
XUNIT = $(PACKAGES)xunit.runner.console/2.9.3/tools/net48/xunit.console.exe

build: stubs/scanner/libBioNetACS.so
	dotnet build SDKSample.slnx

stubs/scanner/libBioNetACS.so: stubs/scanner/scanner.c
	gcc -Wall -O2 -shared -fPIC -o $@ $< -lm

# The tests' SQL Server stand-in listens on the port the tests name.
test: build
	db=$$(mktemp); python3 stubs/sqlserver/sqlserver.py 14331 $$db & server=$$!; \
	for i in {1..50}; do (exec 3<>/dev/tcp/127.0.0.1/14331) 2>/dev/null && break; sleep 0.2; done; \
	mono $(XUNIT) 00*/tests/bin/Debug/net48/*.Tests.dll -noshadow -parallel none; status=$$?; \
	kill $$server; exit $$status

.PHONY: build test
