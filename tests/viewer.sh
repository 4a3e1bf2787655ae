#!/bin/sh
# Stands in for the help viewer: writes down the file it was asked to show.
echo "$1" > "$RECORD"
