#!/usr/bin/env bash
# Stand-in for the Windows registry's Run key. On Windows, HKCU\SOFTWARE\Microsoft\Windows\CurrentVersion\Run
# always exists, and RAM Monitor opens it and uses it at once. Mono keeps the registry as folders under
# ~/.mono/registry and has no such key, so this script creates it as Windows holds it, then starts the
# built program with mono.
set -e
mkdir -p "$HOME/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/run"
exec mono "$(dirname "$0")/../src/bin/Debug/net48/RAMMonitor.exe" "$@"
