#!/bin/bash
# Stand-in for OSGeo4W.bat, the Windows batch file of OSGeo4W that runs GDAL's programs; this one
# hands the work to Debian's gdal-bin. The first argument names the program (any case, ".exe"
# dropped) and the others go to it with each "\" turned into "/". A ">" argument sends the
# program's output into the file named after it, with CRLF line ends as cmd writes them on Windows.
# The program's exit status is passed on.
set -o pipefail
program=${1,,}
program=${program%.exe}
shift
arguments=()
output=
while [ $# -gt 0 ]; do
    if [ "$1" = ">" ]; then
        output=${2//\\//}
        shift 2
    else
        arguments+=("${1//\\//}")
        shift
    fi
done
if [ -n "$output" ]; then
    "$program" "${arguments[@]}" | sed 's/$/\r/' > "$output"
else
    "$program" "${arguments[@]}"
fi
