#!/bin/sh
# Stand-in for the device's registry keys, which GPRS and the Internet dialog open but never
# create. Mono keeps the registry in files (HKLM under $MONO_REGISTRY_PATH or /etc/mono/registry,
# HKCU under ~/.mono/registry); this writes the two keys with plain starting values where they are
# missing and leaves existing ones as they are.
key() {
    [ -f "$1/values.xml" ] && return
    mkdir -p "$1" && printf '<values>\n%s\n</values>\n' "$2" > "$1/values.xml"
}
key "${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/comm/connmgr/planner/settings" \
    '<value name="SuspendResume" type="string"></value>
<value name="CacheTime" type="int">300</value>'
key "$HOME/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/explorer/shell folders" \
    '<value name="Cache" type="string">\Windows\Profiles\guest\Temporary Internet Files</value>'
