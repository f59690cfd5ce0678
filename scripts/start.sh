#!/usr/bin/env bash
# Starts the stand-ins and runs the example host with the IEltaLio call given, e.g.
#   scripts/start.sh ShowPartsManagement 2 ""
# Sign-in comes from ELTALIO_USER, ELTALIO_PASSWORD, ELTALIO_DATABASE, ELTALIO_SERVER (admin, admin, EltaLio, 127.0.0.1).
set -e
source "$(dirname "$0")/services.sh"
[ -f "$ROOT/example/Host/bin/Debug/net48/Host.exe" ] || dotnet build "$ROOT/EltaLio.sln" -nologo -v q
start_services
cd "$RUN"
host=(mono "$ROOT/example/Host/bin/Debug/net48/Host.exe" "${ELTALIO_USER:-admin}" "${ELTALIO_PASSWORD:-admin}" \
      "${ELTALIO_DATABASE:-EltaLio}" "${ELTALIO_SERVER:-127.0.0.1}" "$@")
if [ -n "$DISPLAY" ]; then exec "${host[@]}"; else exec xvfb-run -a "${host[@]}"; fi
