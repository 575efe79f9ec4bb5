#!/usr/bin/env bash
# Stand-in for @dream, the host program that starts this one. Like @dream it writes a data file
# of key and value lines (Shift-JIS, CRLF) whose name starts with B_, gives the program sample
# post templates while its B_SNS folder has none, and starts braravik.exe from its own working
# folder with the data file's path as its one argument.
set -eu
root=$(cd "$(dirname "$0")/.." && pwd)
exe="$root/src/bin/Debug/net48/braravik.exe"
[ -f "$exe" ] || dotnet build "$root/src/braravik.vbproj" >/dev/null
work=$(mktemp -d)
data="$work/B_facebook.dat"
printf '%s\r\n' 物件名 "グランドメゾン渋谷 305号室" 価格 "12万5千円" 所在地 "東京都渋谷区神南1丁目" \
    間取り "1LDK" URL "https://example.com/bukken/305" 写真1 "$root/stubs/Facebook/page.png" |
    iconv -f UTF-8 -t SHIFT_JIS > "$data"
settings="$(dirname "$exe")/B_SNS"
if [ ! -f "$settings/snsTemplate.xml" ]; then
    mkdir -p "$settings"
    cat > "$settings/snsTemplate.xml" <<'XML'
<?xml version="1.0" encoding="utf-8"?>
<ArrayOfXMLTemplate xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance" xmlns:xsd="http://www.w3.org/2001/XMLSchema">
  <XMLTemplate>
    <SettingName>物件紹介</SettingName>
    <Tempcontent>【新着物件】[[ %物件名% ]]
所在地：[[ %所在地% ]]
間取り：[[ %間取り% ]]　賃料：[[ %価格% ]]</Tempcontent>
    <ServiceName>facebook</ServiceName>
  </XMLTemplate>
  <XMLTemplate>
    <SettingName>内覧会のお知らせ</SettingName>
    <Tempcontent>今週末、[[ %物件名% ]]の内覧会を開きます。</Tempcontent>
    <ServiceName>facebook</ServiceName>
  </XMLTemplate>
</ArrayOfXMLTemplate>
XML
fi
cd "$work"
export MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit
if [ -n "${DISPLAY:-}" ]; then
    exec mono "$exe" "$data"
fi
exec xvfb-run -a mono "$exe" "$data"
