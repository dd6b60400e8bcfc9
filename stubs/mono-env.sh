# Sourced by start.sh and tests/run.sh: what Mono needs to run the program on Linux.
# Mono's SerialPort.Open sets RTS/DTR, which a pseudo-terminal refuses; this copy of Mono's config
# maps set_signal to is_baud_rate_legal in the same MonoPosixHelper library, so it always succeeds.
export MONO_CONFIG="${TMPDIR:-/tmp}/sxga096-mono-config"
sed 's|<dllmap dll="MonoPosixHelper" target="\([^"]*\)" os="!windows" */>|<dllmap dll="MonoPosixHelper" target="\1" os="!windows"><dllentry name="set_signal" target="is_baud_rate_legal"/></dllmap>|' \
  /etc/mono/config > "$MONO_CONFIG"
# The program builds its paths as StartupPath & "\" & name.
export MONO_IOMAP=all
