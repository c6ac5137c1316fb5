#!/usr/bin/env bash
# stubs/start.sh: a stand-in for the Windows desktop that WMENU expects. It builds the program
# when it is not built; when no display is set, it starts Xvfb with openbox as the window
# manager (title bars to move and close windows), trayer as the notification area and a watcher
# that brings each new window to the front, as Windows does; it makes
# the registry key that every Windows has and the 开机自启动 box writes to
# (HKCU\Software\Microsoft\Windows\CurrentVersion\Run, in Mono's registry); then it runs
# WMENU.exe under Mono with MONO_IOMAP=all (for the code's backslash paths such as image\x.png),
# passing on its arguments: a path argument adds that file to the menu, as a dropped shortcut does.
# stubs/fonts.conf gives Windows' default form font a stand-in of close metrics.
set -e
root="$(cd "$(dirname "$0")/.." && pwd)"
exe="$root/src/bin/Debug/net48/WMENU.exe"
[ -f "$exe" ] || dotnet build "$root/src" -nologo -v q
if [ -z "${DISPLAY:-}" ]; then
  n=77
  while [ -e "/tmp/.X11-unix/X$n" ]; do n=$((n + 1)); done
  export DISPLAY=":$n"
  Xvfb "$DISPLAY" -screen 0 1280x1024x24 >/dev/null 2>&1 &
  xvfb=$!
  sleep 1
  openbox >/dev/null 2>&1 &
  wm=$!
  trayer --edge bottom --align right --widthtype pixel --width 200 --heighttype pixel --height 32 >/dev/null 2>&1 &
  tray=$!
  # openbox keeps a window that opens within half a second of a click in another behind that
  # one (its focus-stealing prevention), and Mono makes a message box topmost only at times.
  # On Windows a window that opens comes to the front, and what a topmost window opens stays
  # above it; so each new window is put in the topmost layer and activated until openbox lets it.
  xprop -root -spy | grep --line-buffered '^_NET_CLIENT_LIST(' | while read -r list; do
    ids=$(echo "${list#*#}" | tr -d ',')
    for w in $ids; do
      case " $old " in *" $w "* | "  ") ;; *)
        for i in 1 2 3 4 5; do
          wmctrl -i -r "$w" -b add,above && wmctrl -i -a "$w" || break
          sleep 0.3
          [[ $(xprop -root _NET_ACTIVE_WINDOW) != *" $w" ]] || break
        done & ;;
      esac
    done
    old="$ids"
  done &
  front=$!
  trap 'kill $front $tray $wm 2>/dev/null; sleep 0.5; kill $xvfb 2>/dev/null' EXIT
  echo "WMENU runs on display $DISPLAY; its tray icon is at the bottom right."
fi
export FONTCONFIG_FILE="${FONTCONFIG_FILE:-$root/stubs/fonts.conf}"
mkdir -p ~/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/run
MONO_IOMAP=all mono "$exe" "$@"
