#!/bin/sh
# Builds the tests and runs them under Mono with a display from Xvfb, in a working folder, HOME and
# registry of their own (Mono reads HOME once, so they are set before it starts).
set -e
cd "$(dirname "$0")/.."
dotnet build tests
bin="$PWD/tests/bin/Debug/net48"
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
work=$(mktemp -d)
cd "$work"
HOME="$work" MONO_REGISTRY_PATH="$work/registry" xvfb-run -a mono "$runner" "$bin/InternetZeitung.Tests.dll" -parallel none -noshadow
