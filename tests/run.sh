#!/bin/bash
# Builds everything, starts the SQL Server stand-in and the local SMTP server, runs all tests under Xvfb and
# prints "N passed, N failed". MariaDB and sshd, when the tests need them, are started by .ci/run.
set -u
cd "$(dirname "$0")/.."
dotnet build FullEdition.sln -nologo -v q -clp:ErrorsOnly || exit 1
work=$(mktemp -d /tmp/fulledition-tests.XXXX)
SQL_PORT=${SQL_PORT:-14330} SMTP_PORT=${SMTP_PORT:-2525}
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe "$work/empresa.db" $SQL_PORT > "$work/sqlserver.log" 2>&1 &
pids=$!
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:$SMTP_PORT -c aiosmtpd.handlers.Mailbox "$work/correo" > "$work/smtp.log" 2>&1 &
pids="$pids $!"
# A display of its own, taken only once its socket is there (a display still closing is skipped).
disp=90
while :; do
  while [ -e /tmp/.X$disp-lock ] || [ -e /tmp/.X11-unix/X$disp ]; do disp=$((disp+1)); done
  Xvfb :$disp -screen 0 1280x1024x24 -nolisten tcp >> "$work/xvfb.log" 2>&1 &
  xpid=$!
  for i in $(seq 100); do [ -e /tmp/.X11-unix/X$disp ] && break; sleep 0.1; done
  kill -0 $xpid 2>/dev/null && [ -e /tmp/.X11-unix/X$disp ] && break
  disp=$((disp+1))
done
pids="$pids $xpid"
sleep 3
export DISPLAY=:$disp SQL_PORT SMTP_PORT MAILDIR="$work/correo" XDG_DATA_HOME="$work/xdg"
dotnet test tests/Tests.vbproj --no-build ${TEST_FILTER:+--filter "$TEST_FILTER"} --logger "trx;LogFileName=results.trx" --results-directory "$work/tr"
rc=$?
kill $pids 2>/dev/null
python3 - "$work/tr/results.trx" <<'PY'
import sys,re
d=dict(re.findall(r'(\w+)="(\d+)"',re.search(r'<Counters ([^>]*)/>',open(sys.argv[1]).read()).group(1)))
print(f"{d['passed']} passed, {d['failed']} failed")
PY
exit $rc
