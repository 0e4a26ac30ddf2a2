# Sourced by start.sh and test.sh. Mono's SerialPort sets DTR through an ioctl that a pty refuses;
# this copy of Mono's config (made at run time) maps that call (set_signal) to a no-op and keeps
# the other serial calls in libMonoPosixHelper.
MONO_CONFIG=$(mktemp)
ENTRIES='<dllentry dll="libc.so.6" name="set_signal" target="abs"/>'
for f in open_serial read_serial poll_serial write_serial close_serial set_attributes get_bytes_in_buffer discard_buffer get_signals breakprop is_baud_rate_legal; do
  ENTRIES="$ENTRIES<dllentry dll=\"libMonoPosixHelper.so\" name=\"$f\" target=\"$f\"/>"
done
sed "s|\(<dllmap dll=\"MonoPosixHelper\"[^>]*[^/]\)\s*/>|\1>$ENTRIES</dllmap>|" /etc/mono/config > "$MONO_CONFIG"
export MONO_CONFIG MONO_IOMAP=all
