#!/bin/bash
# Installs what the program, its tests and its stand-ins need on Debian: Mono with Windows Forms,
# Xvfb, an SMTP server for e-mail notifications, the NuGet packages, and the current user's Run
# key in Mono's registry (Windows always has it; the settings dialog's Run-with-Windows box uses it).
set -e
cd "$(dirname "$0")"
export DEBIAN_FRONTEND=noninteractive
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || [ ! -d /usr/lib/python3/dist-packages/aiosmtpd ]; then
    apt-get update -qq
    apt-get install -y -qq mono-runtime mono-devel libmono-system-windows-forms4.0-cil xvfb xauth python3-aiosmtpd >/dev/null
fi
mkdir -p ~/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/run
dotnet restore src/ServerSonar.vbproj
dotnet restore tests/ServerSonar.Tests
dotnet restore stubs/WebServer
