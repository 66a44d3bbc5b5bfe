#!/usr/bin/env bash
# Shell glue: "bash run.sh test" builds and runs all the tests; "bash run.sh start" starts the program.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
case "${1:-}" in
  test)
    export XDG_DATA_HOME=$(mktemp -d)
    xvfb-run -a -s "-screen 0 1600x1050x24" dotnet test tests/ShareTradingEngine.Tests
    ;;
  start)
    dotnet build src -v q -nologo
    if [ -n "${DISPLAY:-}" ]; then mono src/bin/Debug/net48/ShareTradingEngine.exe
    else xvfb-run -a -s "-screen 0 1600x1050x24" mono src/bin/Debug/net48/ShareTradingEngine.exe; fi
    ;;
  *) echo "usage: bash run.sh test|start" >&2; exit 2 ;;
esac
