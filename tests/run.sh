#!/bin/bash
# Builds the solution and runs every test under Mono, with a registry of its own for the run.
set -e
cd "$(dirname "$0")/.."
dotnet build DaldeVan.sln
RUNNER="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
export HOME="$(mktemp -d)" MONO_IOMAP=all
xvfb-run -a mono "$RUNNER" tests/bin/Debug/net48/Tests.dll -noshadow -parallel none
