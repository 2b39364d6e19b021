#!/usr/bin/env bash
# Starts Debian's pure-ftpd on 127.0.0.1:2121 for the HOSTMONSTER tests: one virtual user,
# dshuttle / dshuttle-ftp, whose home /tmp/dshuttle-ftp/home is its root.
set -e
ftp=/tmp/dshuttle-ftp
(exec 3<>/dev/tcp/127.0.0.1/2121) 2>/dev/null && exit 0
mkdir -p "$ftp/home"
chown nobody:nogroup "$ftp/home"
rm -f "$ftp/passwd" "$ftp/passwd.pdb"
printf 'dshuttle-ftp\ndshuttle-ftp\n' | pure-pw useradd dshuttle -u nobody -g nogroup -d "$ftp/home" -f "$ftp/passwd" >/dev/null
pure-pw mkdb "$ftp/passwd.pdb" -f "$ftp/passwd"
pure-ftpd -S 127.0.0.1,2121 -l "puredb:$ftp/passwd.pdb" -E -A -D -H -B -p 30000:30100 -u 1
for i in $(seq 1 20); do (exec 3<>/dev/tcp/127.0.0.1/2121) 2>/dev/null && break; sleep 0.5; done
