#!/bin/sh
# Stand-in for the user's web browser, which this machine lacks. Mono hands a web address to the
# system by running it as a file found on PATH, so with stubs/ on PATH this script stands where it
# looks (stubs/http:/host/page; the other address the program opens links here) and is run with the
# address as its own path. It does a browser's one job for this program: it says which page it
# opened, and appends the address to the file named by BROWSER_LOG, if that is set.
address="http:${0#*/http:}"
echo "opened $address"
if [ -n "$BROWSER_LOG" ]; then
    echo "$address" >> "$BROWSER_LOG"
fi
