#!/bin/bash
# Stand-in for a radio on the program's serial port n: starts a socat pseudo-terminal pair and
# the stand-in radio (stubs/bin/Radio.exe) on its far end, and points port n at the near end.
#   . stubs/radio.sh <n> ward <memory file>
#   . stubs/radio.sh <n> coldfire <memory file> [<node id> [<map file>]]
#   . stubs/radio.sh <n> none          (the pair alone: a port with no radio on it)
#   stubs/radio.sh stop <n>
# Sourced, it exports into the shell GARVOTOR_COM<n> (the device Rs232 opens for port n),
# LD_PRELOAD (stubs/bin/ptyserial.so, so that Mono's SerialPort opens the pseudo-terminal) and,
# for a Ward radio, GARVOTOR_BDM (the memory file the BDM stand-in writes); run, it prints those
# export lines. The memory file is an S-record file: copy a firmware's S-record there to start
# with a programmed radio. GARVOTOR_RADIO_DIR (default /tmp/garvotor-radio) holds the device
# links, the process ids and the radio's log.
_garvotor_radio() {
  local qui dir n
  qui=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
  dir=${GARVOTOR_RADIO_DIR:-/tmp/garvotor-radio}
  [ "$1" = stop ] && n=$2 || n=$1
  mkdir -p "$dir"
  if [ -f "$dir/com$n.pid" ]; then
    kill $(cat "$dir/com$n.pid") 2>/dev/null
    rm -f "$dir/com$n.pid"
  fi
  [ "$1" = stop ] && return 0
  if [ ! -f "$qui/bin/Radio.exe" ] || [ ! -f "$qui/bin/ptyserial.so" ]; then
    dotnet build "$qui/Radio.vbproj" >&2 || return 1
  fi
  rm -f "$dir/com$n" "$dir/radio$n"
  socat pty,raw,echo=0,link="$dir/com$n" pty,raw,echo=0,link="$dir/radio$n" </dev/null >"$dir/socat$n.log" 2>&1 &
  echo $! >"$dir/com$n.pid"
  for _ in $(seq 50); do
    [ -e "$dir/com$n" ] && [ -e "$dir/radio$n" ] && break
    sleep 0.1
  done
  if [ "$2" != none ]; then
    mono "$qui/bin/Radio.exe" "$2" "$dir/radio$n" "$(realpath -m "$3")" "${@:4}" </dev/null >"$dir/radio$n.log" 2>&1 &
    echo $! >>"$dir/com$n.pid"
    for _ in $(seq 100); do
      grep -qs ready "$dir/radio$n.log" && break
      sleep 0.1
    done
  fi
  echo "export GARVOTOR_COM$n=$dir/com$n"
  case ":$LD_PRELOAD:" in
    *":$qui/bin/ptyserial.so:"*) ;;
    *) echo "export LD_PRELOAD=$qui/bin/ptyserial.so${LD_PRELOAD:+:$LD_PRELOAD}" ;;
  esac
  [ "$2" = ward ] && echo "export GARVOTOR_BDM=$(realpath -m "$3")"
  return 0
}
if [ "${BASH_SOURCE[0]}" = "$0" ]; then
  _garvotor_radio "$@"
else
  eval "$(_garvotor_radio "$@")"
fi
