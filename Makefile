# make start: builds the program, puts the stand-ins of stubs/ beside it and starts it.
# make test: builds the program and the tests and runs the tests under Xvfb.
OUT = src/bin/Debug/net48
RUNNER = $(or $(NUGET_PACKAGES),$(HOME)/.nuget/packages)/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
export MONO_IOMAP = all
RUN = env LANG=ru_RU.UTF-8 mono

build:
	dotnet build src -nologo -v q
	gcc -shared -fPIC -o $(OUT)/libinpout32.so stubs/inpout32.c
	gcc -shared -fPIC -o $(OUT)/libwinmm.so stubs/winmm.c
	install -m 755 stubs/devcon.exe $(OUT)/devcon.exe

start: build
	cd $(OUT) && $(RUN) '.\FMAvtoFMAvto.exe'

test: build
	dotnet build tests -nologo -v q
	xvfb-run -a $(RUN) $(RUNNER) tests/bin/Debug/net48/FMAvtoTests.dll -parallel none -noshadow
