#!/usr/bin/env bash
# Stand-in for the vendor's web site, which the update checks read: these static files, served on
# 127.0.0.1 port 80 by python3's http.server, with hosts entries that point the site's two names
# at this machine. Leaves the server running in the background.
cd "$(dirname "$0")"
for name in www.vendor-site.example www.vendor.example; do
  grep -q " $name\$" /etc/hosts || echo "127.0.0.1 $name" >> /etc/hosts
done
if ! (exec 3<>/dev/tcp/127.0.0.1/80) 2>/dev/null; then
  nohup python3 -m http.server 80 --bind 127.0.0.1 >/dev/null 2>&1 &
  for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/80) 2>/dev/null && break; sleep 0.1; done
fi
