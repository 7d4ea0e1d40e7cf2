#!/bin/sh
# Plain stand-in for the fitting programs ptmfitter, ptmfit and hshfitter, which can't be had here;
# the project places it beside the program under their names. It takes their arguments
# ("-LRGB|-RGB -i file.lp -o out", "-i file.lp -o out", "file.lp order out"), checks the .lp
# file and writes the output file it is asked for. It does no fitting.
if [ "${1#-}" != "$1" ]; then
    while [ $# -gt 0 ]; do
        case $1 in
            -i) lp=$2; shift ;;
            -o) out=$2; shift ;;
        esac
        shift
    done
else
    lp=$1 out=$3
fi
fail() { echo "fitter stand-in: $*" >&2; exit 1; }
[ -f "$lp" ] || fail "no lp file $lp"
count=$(head -n 1 "$lp" | tr -d '\r')
lines=$(tail -n +2 "$lp" | grep -c .)
[ "$count" = "$lines" ] || fail "$lp: header $count, but $lines lines"
tail -n +2 "$lp" | tr '\\' '/' | while read -r image rest; do
    [ -f "$image" ] || fail "$lp: no image $image"
done || exit 1
echo "Written by the fitter stand-in in place of ${0##*/}, without fitting, from $count images of $lp" > "$out"
