#!/bin/sh
# Stand-in for the Windows command interpreter, which can't be had here. It runs a batch file that
# RTI_Processor writes: its cd "...", del "..." and "program" arguments lines, reading backslashes
# as path separators and finding program or program.exe in any case, as Windows does.
del() { rm -f "$@"; }
run() {
    program=$(find "${1%/*}" -maxdepth 1 -type f \( -iname "${1##*/}" -o -iname "${1##*/}.exe" \) | head -n 1)
    shift
    sh "$program" "$@"
}
batch=$(printf '%s' "$1" | tr '\\' '/')
tr '\\' '/' < "$batch" | tr -d '\r' | while read -r line; do
    case $line in
        cd\ * | del\ *) eval "$line" ;;
        ?*) eval "run $line" ;;
    esac
done
