#!/usr/bin/env bash
# Builds the site, starts it on 127.0.0.1, runs every test against it and stops it again.
set -euo pipefail
cd "$(dirname "$0")"
trap ./stop.sh EXIT
./start.sh tests/QvFuerzaVenta.Tests/datos/*.sql
dotnet test tests/QvFuerzaVenta.Tests
