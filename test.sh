#!/usr/bin/env bash
# ./test.sh: starts the page and its stand-ins with the tests' own data (tests/test-data.sql),
# runs the Visual Basic xunit tests in tests/ against the page as served, and stops them.
set -euo pipefail
cd "$(dirname "$0")"
trap './start.sh stop' EXIT
./start.sh tests/test-data.sql
export REPORT_MAILBOX=$PWD/.run/mail
dotnet test tests/Tests.vbproj -nologo
