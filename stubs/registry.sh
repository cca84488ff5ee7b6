#!/bin/sh
# Stand-in for the Windows registry values LorlaVex reads at start: writes them into Mono's own
# registry when they are absent (HKLM ProductName, HKCU AppliedDPI).
set -e
put() { # folder name type value
    mkdir -p "$1"
    [ -f "$1/values.xml" ] || echo '<values></values>' > "$1/values.xml"
    grep -q "name=\"$2\"" "$1/values.xml" ||
        sed -i "s|</values>|<value name=\"$2\" type=\"$3\">$4</value></values>|" "$1/values.xml"
}
put "${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/software/microsoft/windows nt/currentversion" ProductName string "Windows 7 Professional"
put "$HOME/.mono/registry/CurrentUser/control panel/desktop/windowmetrics" AppliedDPI int 96
