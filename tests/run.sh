#!/bin/bash
# Builds the program and its tests, then runs the tests under Mono inside Xvfb with a registry
# of their own (Mono keeps HKCU under $HOME/.mono/registry).
set -e
cd "$(dirname "$0")/.."
dotnet build tests/QuaveTro.Tests.vbproj -v q -clp:NoSummary
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
home=$(mktemp -d)
cd tests/bin/Debug/net48
HOME=$home MONO_IOMAP=all xvfb-run -a mono "$runner" QuaveTro.Tests.dll -noshadow -parallel none 2>&1 | tee "$home/out.txt"
grep -q "Failed: 0" "$home/out.txt" || exit 1
