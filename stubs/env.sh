# Sourced by run.sh and test.sh: wires the Linux stand-ins of stubs/ in for Mono.
stubs=$(cd "$(dirname "$1")" && pwd)/stubs
export MONO_IOMAP=all
export PATH="$stubs/bin:$PATH"
export ALSA_CONFIG_PATH="$stubs/asound.conf"
export WINSTUB_LOG="${WINSTUB_LOG:-${TMPDIR:-/tmp}/winstub.log}"
