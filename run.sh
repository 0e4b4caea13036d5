#!/usr/bin/env bash
# bash run.sh test                       builds everything and runs the tests against the SQL Server stand-in
# bash run.sh example TYPE KEY [0|1]     starts the stand-in and the example program for one record
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build tests/Tests.vbproj -nologo -v q || exit 1
dotnet build example/Example.vbproj -nologo -v q || exit 1
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q || exit 1

start_server() { # $1 port, $2 data file
  mono stubs/SqlServer/bin/Debug/net48/SqlServerStandIn.exe "$1" db/schema.sql "$2" > "$2.log" 2>&1 &
  SERVER=$!
  for _ in $(seq 100); do grep -q listening "$2.log" && return 0; sleep 0.2; done
  cat "$2.log"; return 1
}
cs() { echo "Data Source=127.0.0.1,$1;Initial Catalog=AllgMainObjekte;User ID=sa;Password=x;Encrypt=False"; }

case "${1:-test}" in
test)
  data=$(mktemp -d)/test.sqlite
  start_server 14333 "$data" || exit 1
  trap 'kill $SERVER 2>/dev/null' EXIT
  export ALLG_CS="$(cs 14333)"
  runner="$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
  timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24 -nolisten tcp" mono "$runner" tests/bin/Debug/net48/Tests.dll -noshadow -xml results.xml
  rc=$?
  passed=$(grep -o 'passed="[0-9]*"' results.xml | head -1 | tr -dc 0-9)
  failed=$(grep -o 'failed="[0-9]*"' results.xml | head -1 | tr -dc 0-9)
  echo "${passed:-0} passed, ${failed:-0} failed"
  exit $rc ;;
example)
  shift
  mkdir -p "$HOME/.allgmainobjekte"
  start_server "${PORT:-14334}" "$HOME/.allgmainobjekte/data.sqlite" || exit 1
  trap 'kill $SERVER 2>/dev/null' EXIT
  mono example/bin/Debug/net48/Example.exe "$(cs "${PORT:-14334}")" "$@" ;;
esac
