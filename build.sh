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
for project in */*.*proj stubs/*/*.csproj; do
  cp "$(dirname "$project")"/bin/Release/*.dll "$site/bin/"
done
# Mono brings its own System.*; the site compiles Resources.Navigation from App_GlobalResources.
# Copies of either in bin/ break the page compiler.
rm -f "$site"/bin/System.*.dll "$site/bin/Resources.dll"
cp Resources/Navigation.resx "$site/App_GlobalResources/"
cp -r WebRoot/{Default.aspx,MasterPage.master,Global.asax,Web.config,Web.sitemap,images} "$site/"
cp Statistik/*.aspx ServerPages/*.aspx "$site/"
cp -r ServerPages/App_LocalResources "$site/"
cp Client/*.aspx "$site/Client/"
cp Collaboration/*.aspx "$site/Collaboration/"
cp Support/*.aspx "$site/Support/"
echo "site laid out in $site"
