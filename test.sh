#!/bin/bash
# Builds everything and runs every test under Mono: the libraries on the Word stand-in, then the
# example site's pages over HTTP against the site that serve.sh starts (and stops again), on port
# 8080 so that the pages' calls back to the site must keep its port.
set -e
cd "$(dirname "$0")"
packages=$(dotnet nuget locals global-packages --list | sed "s/^global-packages: //")
xunit="mono ${packages}xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
for part in 002_TelerikWebControls 003_TelerikWebControls; do
	dotnet build -nologo -v q $part/tests
	$xunit $part/tests/bin/Telerik.WebControls.Tests.dll -noshadow
done
dotnet build -nologo -v q 001_TelerikSpellExamplesVB/tests
export PORT=8080
./serve.sh
trap './serve.sh stop' EXIT
$xunit 001_TelerikSpellExamplesVB/tests/bin/TelerikSpellExamplesVB.Tests.dll -noshadow
