#!/usr/bin/env bash
# Starts what the tests need on this machine: CUPS with a PDF queue (the printer device here).
set -u
if command -v cupsd >/dev/null 2>&1; then
  pgrep -x cupsd >/dev/null || cupsd
  for i in $(seq 1 20); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
  lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null \
    || lpadmin -p PDF -E -v cups-pdf:/ -m everywhere 2>/dev/null || true
  lpadmin -d PDF 2>/dev/null || true
  # cups-pdf writes each job as ${HOME}/PDF/<title>-job_<n>.pdf of the submitting user (the report tests read it there).
  [ -f /etc/cups/cups-pdf.conf ] && sed -i 's|^#\?Out .*|Out ${HOME}/PDF|' /etc/cups/cups-pdf.conf
fi
# The program's update host is this machine: the update test serves its .appinstaller over HTTPS on
# 127.0.0.1:443, with a certificate for updates.example that the system and Mono trust.
grep -q "updates\.example" /etc/hosts 2>/dev/null || echo "127.0.0.1 updates.example" >> /etc/hosts
if [ ! -f /usr/local/share/ca-certificates/updates-example.crt ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=updates.example" -addext "subjectAltName=DNS:updates.example" \
    -keyout /etc/ssl/private/updates-example.key -out /usr/local/share/ca-certificates/updates-example.crt 2>/dev/null
  update-ca-certificates >/dev/null 2>&1
  cert-sync /etc/ssl/certs/ca-certificates.crt >/dev/null 2>&1
fi
exit 0
