#!/bin/bash
# Builds the program and its tests, then runs the tests under Mono inside Xvfb with a registry
# of their own (Mono keeps HKCU under $HOME/.mono/registry).
set -e
cd "$(dirname "$0")/.."
dotnet build tests/QuaveTro.Tests.vbproj -v q -clp:NoSummary
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
home=$(mktemp -d)
cd tests/bin/Debug/net48
HOME=$home MONO_IOMAP=all MONO_CONFIG=$(bash ../../../../mono-config.sh) xvfb-run -a mono "$runner" QuaveTro.Tests.dll -noshadow -parallel none 2>&1 | tee "$home/out.txt"
read total errors failed < <(grep -o "Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*" "$home/out.txt" | tr -dc '0-9 \n' | tr -s ' ')
echo "$((total - errors - failed)) passed, $((errors + failed)) failed"
[ "$total" -gt 0 ] && [ "$((errors + failed))" -eq 0 ]
