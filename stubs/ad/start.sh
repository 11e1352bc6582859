#!/usr/bin/env bash
# Stands in for Active Directory: loads directory.ldif into OpenLDAP's slapd (Debian packages
# slapd and ldap-utils) and serves it on 127.0.0.1:389. Mono takes the word after LDAP:// as a host
# name, so the name RootDSE is pointed at 127.0.0.1 in /etc/hosts. Run as root.
set -e
here=$(cd "$(dirname "$0")" && pwd)
run=/tmp/registrymaster-ad
# Any slapd already running (an earlier start, or the one the package may start) holds the port.
pkill -x slapd && sleep 1 || true
rm -rf "$run" && mkdir -p "$run/db"
sed -e "s|@HERE@|$here|g" -e "s|@RUN@|$run|g" "$here/slapd.conf" > "$run/slapd.conf"
grep -qw RootDSE /etc/hosts || echo "127.0.0.1 RootDSE" >> /etc/hosts
slapadd -q -f "$run/slapd.conf" -l "$here/directory.ldif"
slapd -f "$run/slapd.conf" -h "ldap://127.0.0.1:389/"
for i in 1 2 3 4 5 6 7 8 9 10; do
  ldapsearch -x -H ldap://127.0.0.1:389/ -s base -b "" defaultNamingContext >/dev/null 2>&1 && exit 0
  sleep 1
done
echo "start.sh: slapd did not answer on 127.0.0.1:389" >&2
exit 1
