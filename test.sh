#!/bin/bash
# Builds the site, starts it afresh (database, mailbox and FTP folder made anew from the schema and
# the sample), runs all tests against it, and stops it again.
cd "$(dirname "$0")"
./start.sh fresh || exit 1
dotnet test tests/Tests.vbproj 2>&1 | tee run/test.log
status=${PIPESTATUS[0]}
./start.sh stop
sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\).*/\2 passed, \1 failed/p' run/test.log
exit $status
