# ビルド（スタブを含む）、テスト、起動。テストは Mono と Xvfb、ウィンドウマネージャ openbox で動く
ENV = MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit MONO_PATH=$(CURDIR)/stubs/bin LD_LIBRARY_PATH=$(CURDIR)/stubs/bin
XUNIT = $(HOME)/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe

build:
	mkdir -p stubs/bin
	gcc -shared -fPIC -o stubs/bin/libKERNEL32.so stubs/kernel32.c
	dotnet build tests

test: build
	$(ENV) timeout 900 xvfb-run -a sh -c 'openbox & sleep 1; mono $(XUNIT) tests/bin/Debug/net48/WebWind2.Tests.dll -parallel none -noshadow -appdomains denied'

run: build
	$(ENV) mono src/bin/Debug/net48/WebWind2.exe
