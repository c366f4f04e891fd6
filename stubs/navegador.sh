#!/bin/sh
# Stand-in browser for tries: records each call with its arguments in navegador.log beside it.
echo "$(date '+%d/%m/%Y %H:%M:%S') $*" >> "$(dirname "$0")/navegador.log"
