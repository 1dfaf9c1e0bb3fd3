#!/usr/bin/env bash
# Runs a command beside the stand-in servers (run as root): maps the program's four server names to
# 127.0.0.1 in /etc/hosts (once), builds the program and the stubs, starts stubs/ServerStub on port 80,
# runs the command with MONO_IOMAP=all, then stops the server. The server's log: $SERVER_LOG.
set -e
cd "$(dirname "$0")/.."
grep -q "www.primary-server.example" /etc/hosts ||
  echo "127.0.0.1 www.primary-server.example www.backup-server.example www.primary-site.example www.secondary-site.example" >> /etc/hosts
for p in stubs/ServerStub stubs/garreriaFSA src; do dotnet build -nologo -v q "$p"; done
mono stubs/ServerStub/bin/Debug/net48/ServerStub.exe > "${SERVER_LOG:-/tmp/ServerStub.log}" 2>&1 &
server=$!
trap 'kill $server' EXIT
for i in $(seq 50); do (echo > /dev/tcp/127.0.0.1/80) 2>/dev/null && break; sleep 0.2; done
MONO_IOMAP=all "$@"
