OUT = src/bin/Debug/net48
TEST_OUT = tests/bin/Debug/net48
XUNIT = $(HOME)/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe

build:
	dotnet build tests/ChannelExt.Tests.vbproj
	for d in $(OUT) $(TEST_OUT); do \
	  gcc -shared -fPIC -O2 -o $$d/libAngeloRTV.so stubs/AngeloRTV.c -lpthread && \
	  gcc -shared -fPIC -O2 -o $$d/libuser32.so stubs/user32.c || exit 1; \
	done

test: build
	xvfb-run -a mono $(XUNIT) $(TEST_OUT)/ChannelExt.Tests.dll -noshadow

run: build
	mono $(OUT)/ChannelExt.exe
