#!/bin/sh
# Stand-in for the hardware keys that Windows keeps in its registry: writes
# HKLM\HARDWARE\DESCRIPTION\System value SystemBiosDate and its CentralProcessor\0 value
# ProcessorNameString into Mono's registry folder ($MONO_REGISTRY_PATH), taken from this
# machine: the processor's name from /proc/cpuinfo (or lscpu), the BIOS date from
# /sys/class/dmi/id/bios_date, and uname's facts where a file is missing.
set -e
: "${MONO_REGISTRY_PATH:?names Mono's registry folder}"

cpu=$(sed -n 's/^model name[[:space:]]*:[[:space:]]*//p' /proc/cpuinfo 2>/dev/null | head -n 1)
[ -n "$cpu" ] || cpu=$(lscpu 2>/dev/null | sed -n 's/^Model name:[[:space:]]*//p' | head -n 1)
[ -n "$cpu" ] || cpu=$(uname -m)
bios=$(cat /sys/class/dmi/id/bios_date 2>/dev/null || true)
[ -n "$bios" ] || bios=$(uname -v)

# Writes one string value as the only value of a key folder.
write_key() {
    mkdir -p "$1"
    value=$(printf '%s' "$3" | sed 's/&/\&amp;/g; s/</\&lt;/g; s/>/\&gt;/g')
    printf '<values>\n<value name="%s"\ntype="string">%s</value>\n</values>\n' "$2" "$value" > "$1/values.xml"
}

system="$MONO_REGISTRY_PATH/LocalMachine/hardware/description/system"
write_key "$system" SystemBiosDate "$bios"
write_key "$system/centralprocessor/0" ProcessorNameString "$cpu"
