#!/bin/sh
# Stands in for the help viewer and xdg-open: writes down what it was asked to show.
echo "$1" > "$RECORD"
