#!/usr/bin/env bash
# Builds every part and lays out the site folder: each markup file at its URL path, all
# assemblies in bin/, the navigation strings in App_GlobalResources/.
# Usage: ./build.sh [site folder]   (default: ./site)
set -euo pipefail
cd "$(dirname "$0")"
site=$(realpath -m "${1:-site}")
dotnet build FaxServerWeb.slnx -c Release -nologo -v q
rm -rf "$site"
mkdir -p "$site/bin" "$site/App_GlobalResources" "$site/Client" "$site/Collaboration" "$site/Support"
for project in */src/*.*proj stubs/*/*.csproj; do
  cp "$(dirname "$project")"/bin/Release/*.dll "$site/bin/"
done
# Mono brings its own System.*; the site compiles Resources.Navigation from App_GlobalResources.
# Copies of either in bin/ break the page compiler.
rm -f "$site"/bin/System.*.dll "$site/bin/Resources.dll"
cp 002_Resources/src/Navigation.resx "$site/App_GlobalResources/"
cp -r 007_part/src/{Default.aspx,MasterPage.master,Global.asax,Web.config,Web.sitemap,images} "$site/"
cp 004_part/src/*.aspx 006_part/src/*.aspx "$site/"
cp -r 006_part/src/App_LocalResources "$site/"
cp 003_part/src/*.aspx "$site/Client/"
cp 005_part/src/*.aspx "$site/Collaboration/"
cp 008_part/src/*.aspx "$site/Support/"
echo "site laid out in $site"
