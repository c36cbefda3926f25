#!/usr/bin/env bash
# The test command: installs what is missing, prepares the sms database afresh, builds everything
# and runs the xunit tests under Xvfb and Mono.
set -euo pipefail
cd "$(dirname "$0")"

need=()
command -v mono >/dev/null || need+=(mono-devel)
[ -d /usr/lib/mono/gac/System.Windows.Forms ] || need+=(libmono-system-windows-forms4.0-cil)
command -v xvfb-run >/dev/null || need+=(xvfb)
command -v xauth >/dev/null || need+=(xauth)
ls /usr/lib/postgresql/*/bin/postgres >/dev/null 2>&1 || need+=(postgresql)
if [ ${#need[@]} -gt 0 ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y "${need[@]}"
fi

# PostgreSQL: start the cluster if it isn't running, then create the sms role and a fresh database.
pg_lsclusters -h | while read -r version cluster _ status _; do
    [ "$status" = online ] || pg_ctlcluster "$version" "$cluster" start
done
su postgres -c "psql -q -tAc \"SELECT 1 FROM pg_roles WHERE rolname = 'sms'\"" | grep -q 1 ||
    su postgres -c "psql -q -c \"CREATE ROLE sms LOGIN PASSWORD 'sms'\""
su postgres -c "dropdb --if-exists sms && createdb -O sms sms"
PGPASSWORD=sms psql -q -v ON_ERROR_STOP=1 -h localhost -U sms -d sms -f SMSBusinessFramework/schema.sql

dotnet build SelveDorComponents.sln
export MONO_IOMAP=all
status=0
timeout 1800 xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
    tests/bin/Debug/net48/SelveDorComponents.Tests.dll -parallel none -noshadow -xml tests/bin/results.xml || status=$?
total=$(grep -o 'total="[0-9]*"' tests/bin/results.xml | head -1 | tr -dc 0-9)
failed=$(grep -o 'failed="[0-9]*"' tests/bin/results.xml | head -1 | tr -dc 0-9)
echo "tests: $((total - failed)) passed, $failed failed"
exit $status
