#!/usr/bin/env bash
# Starts the program against the stand-ins in stubs/: the licence server stand-in on a loopback
# port (PORT, default 18080), the built program's user settings file pointed at it (LicenseServer,
# HelpServer and the connection-check host; Mono reads user-scoped settings from user.config, not
# from ZalviTor.exe.config, and the shipped defaults in src/App.config stay as they are), and the
# desktop stand-ins (xdg-open, pbpaste) first on PATH.
set -euo pipefail
cd "$(dirname "$0")/.."
port=${PORT:-18080}
# Mono's file dialog starts in the Desktop folder and refuses every path where it is missing.
mkdir -p "$HOME/Desktop"
for project in src/ZalviTor.vbproj stubs/LicenseServer/LicenseServer.vbproj stubs/Desktop/Desktop.vbproj; do
    dotnet build "$project" -nologo -v q
done
mono stubs/LicenseServer/bin/Debug/net48/LicenseServer.exe "$port" &
server=$!
trap 'kill $server' EXIT
exe="$PWD/src/bin/Debug/net48/ZalviTor.exe"
settings="$HOME/.local/share/ZalviTor/ZalviTor.exe_Url_$(printf 'file://%s' "$exe" | sha1sum | cut -d' ' -f1)"
mkdir -p "$settings"
cat > "$settings/user.config" <<XML
<?xml version="1.0" encoding="utf-8"?>
<configuration>
  <userSettings>
    <ZalviTor.My.MySettings>
      <setting name="LicenseServer" serializeAs="String"><value>http://127.0.0.1:$port/UserManagement</value></setting>
      <setting name="HelpServer" serializeAs="String"><value>http://127.0.0.1:$port/help</value></setting>
      <setting name="ConnectionCheckHost" serializeAs="String"><value>127.0.0.1</value></setting>
    </ZalviTor.My.MySettings>
  </userSettings>
</configuration>
XML
export PATH="$PWD/stubs/bin:$PATH" MONO_IOMAP=all
cd src/bin/Debug/net48
if [ -n "${DISPLAY:-}" ]; then mono ZalviTor.exe; else xvfb-run -a mono ZalviTor.exe; fi
