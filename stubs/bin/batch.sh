# Runs a Windows batch file for the cmd.exe stand-in ("cmd.exe /c file.bat": 007 Uninstall.bat,
# 005 Del.bat), line by line as cmd does: %NAME% from the environment (a name not set stays as it
# is), backslashes as slashes, "> nul" dropped; REM, ECHO and empty lines skipped; RMDIR/RD and
# DEL/ERASE act on the files; any other line is a command: "name" runs as name.exe when there is one,
# and a program given with a Windows folder (%windir%\system32\MsiExec.exe) is found by its name on
# PATH, where the tool stand-ins are. The exit code is the last command's.
status=0
while IFS= read -r line || [ -n "$line" ]; do
    line="${line%$'\r'}"
    out=""
    while [[ "$line" =~ ^([^%]*)%([A-Za-z_][A-Za-z0-9_]*)%(.*)$ ]]; do
        name="${BASH_REMATCH[2]}"
        out+="${BASH_REMATCH[1]}${!name-%$name%}"
        line="${BASH_REMATCH[3]}"
    done
    line=$(sed -E 's#\\#/#g; s#[0-9]?>[[:space:]]*nul([[:space:]]|$)# #Ig; s#^[[:space:]]*@##' <<<"$out$line")
    mapfile -d '' -t args < <(printf '%s' "$line" | xargs printf '%s\0')
    [ ${#args[@]} -gt 0 ] || continue
    paths=() skip=0
    for a in "${args[@]:1}"; do  # options: /Q, or "/ Q" as Del.bat writes them
        if ((skip)); then skip=0; elif [ "$a" = / ]; then skip=1; elif [[ "$a" != /? ]]; then paths+=("$a"); fi
    done
    case "${args[0],,}" in
    rem|echo) ;;
    rmdir|rd) if [[ " ${args[*],,} " == *" /s "* ]]; then rm -rf -- "${paths[@]}"; else rmdir -- "${paths[@]}"; fi; status=$? ;;
    del|erase) rm -f -- "${paths[@]}"; status=$? ;;
    *)
        cmd="${args[0]}"
        if [[ "$cmd" != */* && "$cmd" != *.* ]] && command -v "$cmd.exe" >/dev/null; then
            cmd="$cmd.exe"
        elif [[ "$cmd" == */* && ! -e "$cmd" ]]; then
            cmd="${cmd##*/}"
        fi
        "$cmd" "${args[@]:1}"
        status=$? ;;
    esac
done < "$1"
exit $status
