# make: builds the stand-ins in stubs/, the program and its tests, then runs the tests.
# make run: starts the program on $DISPLAY with the stand-ins.
OUT = src/bin/Debug/net48
TESTOUT = tests/bin/Debug/net48
STUBS = stubs/libkernel32.so stubs/libfelica_for_vb.so
ENV = MONO_IOMAP=all LD_PRELOAD=$(CURDIR)/stubs/libkernel32.so LD_LIBRARY_PATH=$(CURDIR)/stubs

test: $(STUBS)
	dotnet build tests
	cd $(TESTOUT) && $(ENV) FELICA_CARD=card.txt mono xunit.console.exe SafetyManagerLite.Tests.dll -noappdomain -parallel none

run: $(STUBS)
	dotnet build src
	cd $(OUT) && $(ENV) FELICA_CARD=$${FELICA_CARD:-$(CURDIR)/card.txt} mono SafetyManagerLite.exe

stubs/lib%.so: stubs/%.c
	cc -shared -fPIC -O2 -Wall -o $@ $<

.PHONY: test run
