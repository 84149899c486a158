#!/usr/bin/env bash
# Builds every part and runs all tests under Mono and Xvfb; the last line is the runner's counts.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build TextFileLoader.sln -nologo -v quiet
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
results=$(mktemp -d)
xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
    tests/Libraries.Tests/bin/Debug/net48/Libraries.Tests.dll \
    tests/TextFileLoaderVB2010.Tests/bin/Debug/net48/TextFileLoaderVB2010.Tests.dll \
    -parallel none -xml "$results/results.xml" || true
count() {
    grep -o '<assembly [^>]*' "$results/results.xml" | grep -o " $1=\"[0-9]*\"" | tr -dc '0-9\n' | awk '{ n += $1 } END { print n + 0 }'
}
passed=$(count passed)
failed=$(( $(count failed) + $(count errors) ))
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]
