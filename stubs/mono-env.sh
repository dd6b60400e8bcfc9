# Sourced by start.sh and tests/run.sh: what Mono needs to run the program on Linux.
# Mono's SerialPort.Open sets RTS/DTR, which a pseudo-terminal refuses; this copy of Mono's config
# maps set_signal to is_baud_rate_legal in the same MonoPosixHelper library, so it always succeeds.
export MONO_CONFIG="${TMPDIR:-/tmp}/sxga096-mono-config"
sed 's|<dllmap dll="MonoPosixHelper" target="\([^"]*\)" os="!windows" */>|<dllmap dll="MonoPosixHelper" target="\1" os="!windows"><dllentry name="set_signal" target="is_baud_rate_legal"/></dllmap>|' \
  /etc/mono/config > "$MONO_CONFIG"
# The program builds its paths as StartupPath & "\" & name.
export MONO_IOMAP=all
# The form is laid out for Microsoft Sans Serif at 6x13; Mono's fallback (DejaVu Sans) measures 7x14
# and pushes the right-hand controls out of the window. Liberation Sans measures 6x13.
export FONTCONFIG_FILE="${TMPDIR:-/tmp}/sxga096-fonts.conf"
cat > "$FONTCONFIG_FILE" <<'FONTS'
<?xml version="1.0"?>
<!DOCTYPE fontconfig SYSTEM "fonts.dtd">
<fontconfig>
  <include>/etc/fonts/fonts.conf</include>
  <alias binding="same"><family>Microsoft Sans Serif</family><prefer><family>Liberation Sans</family></prefer></alias>
</fontconfig>
FONTS
