#!/usr/bin/env bash
# Builds yd32 and its stand-ins (stubs/), lays the companion stand-in under the install folder's names,
# starts the site stand-in as the proxy, then runs the program, or with "test" the tests, and ends the site.
set -e
cd "$(dirname "$0")"
out=$PWD/out
for p in src stubs/engine stubs/site stubs/companion; do dotnet build -nologo -v q -o "$out" $p; done
dotnet restore -v q tests
drive=$out/drive/C:
mkdir -p "$drive/tmp" "$drive/YouTube Desktop"
for n in play player unins; do cp "$out/companion.exe" "$drive/YouTube Desktop/$n.exe"; done
ln -sfn "YouTube Desktop" "$drive/youtube desktop"
mono "$out/site.exe" 8088 > "$out/site.log" & site=$!
trap 'kill $site' EXIT
export MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit MONO_PATH=$out http_proxy=http://127.0.0.1:8088
export TMPDIR=$drive/tmp temp=$drive/tmp SITE_LOG=$out/site.log
if [ "$1" = test ]; then dotnet test tests; else mono "$out/yd32.exe"; fi
