#!/bin/bash
# Device stand-in for the RFID tag reader: socat runs it on the other end of the pty that the
# program opens as its port (make run). Commands and replies end in CR. It keeps the scan mode,
# scan delay and multi-tag count it was last given, and prints each command with its answer.
scan=6 scandly=0 mtagcnt=1
while IFS= read -r -d $'\r' cmd; do
    if [ "$cmd" = '#@rf_mtagcnt?' ]; then
        ans=$mtagcnt
    elif [[ $cmd =~ ^#@rf_(scan|scandly|mtagcnt)=([0-9]+)$ ]]; then
        declare "${BASH_REMATCH[1]}=${BASH_REMATCH[2]}"
        ans=OK
    else
        ans=NG
    fi
    printf '%s\r' "$ans"
    printf '%s -> %s (scan=%s scandly=%s mtagcnt=%s)\n' "$cmd" "$ans" "$scan" "$scandly" "$mtagcnt" >&2
done
