# Sourced by the Windows tool stand-ins in this folder: host_log appends one line to the
# stand-ins' log, the file named by WINDOWS_HOST_LOG or else /tmp/windows-host.log (the Win32 DLL
# stand-ins, e.g. user32's ExitWindowsEx, write there too).
host_log() {
    printf '%s %s\n' "$(date '+%Y-%m-%d %H:%M:%S')" "$*" >> "${WINDOWS_HOST_LOG:-/tmp/windows-host.log}"
}
