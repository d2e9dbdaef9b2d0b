#!/bin/bash
# Builds the libraries, the Word stand-in and the tests, then runs every test under Mono.
set -e
cd "$(dirname "$0")"
xunit=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
for part in 002_TelerikWebControls 003_TelerikWebControls; do
	dotnet build -nologo -v q $part/tests
	mono $xunit $part/tests/bin/Telerik.WebControls.Tests.dll -noshadow
done
