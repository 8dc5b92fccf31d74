#!/usr/bin/env bash
# Installs what is missing (Mono, its FastCGI server, nginx), builds every part and the tests, runs
# the library tests under Mono, then starts the site on its own ports and run folder for the page
# tests. Ends with the line "N passed, N failed"; exits non-zero on any failure.
set -uo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v fastcgi-mono-server4 >/dev/null || ! command -v nginx >/dev/null; then
  export DEBIAN_FRONTEND=noninteractive
  apt-get update -qq && apt-get install -y -qq mono-devel mono-fastcgi-server4 nginx-light curl openssl >/dev/null || exit 1
fi
dotnet build FaxServerWeb.slnx -c Release -nologo -v q || exit 1
runner=$(dotnet nuget locals global-packages -l | sed "s/^[^:]*: *//")xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
results=$PWD/run-tests/results
rm -rf "$results"; mkdir -p "$results"
for t in CSharpParts TelleVan; do
  MONO_IOMAP=all MONO_REGISTRY_PATH="$results/registry" mono "$runner" tests/$t.Tests/bin/Release/$t.Tests.dll -parallel none -noshadow -noappdomain -xml "$results/$t.xml"
done

export RUN_DIR=$PWD/run-tests WEB_PORT=18080 FASTCGI_PORT=19000 CONFIG_PORT=18701 SQL_PORT=14333 SMTP_PORT=12525
./start.sh detach || exit 1
SITE_URL=http://127.0.0.1:$WEB_PORT/ MONO_IOMAP=all mono "$runner" tests/Site.Tests/bin/Release/Site.Tests.dll -parallel none -noshadow -noappdomain -xml "$results/Site.xml"
./start.sh stop

python3 - "$results" <<'PY'
import glob, sys, xml.etree.ElementTree as ET
passed = failed = 0
for f in glob.glob(sys.argv[1] + "/*.xml"):
    for a in ET.parse(f).getroot().iter("assembly"):
        passed += int(a.get("passed")); failed += int(a.get("failed")) + int(a.get("errors", 0))
print("%d passed, %d failed" % (passed, failed))
sys.exit(1 if failed or not passed else 0)
PY
