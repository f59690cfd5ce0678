# Sourced by start.sh and test.sh: starts the stand-ins that EltaLio Core talks to on this machine.
# - stubs/SqlServer (SQL Server stand-in) on 127.0.0.1:${ELTALIO_SQL_PORT:-1433}, data in run/data
# - an SMTP server (Debian's aiosmtpd) on 127.0.0.1:587 for the mail host the code names; each message is a file in run/mail/new
# - the CUPS PDF printer as the default printer (PDFs in /var/spool/cups-pdf/<user>)
# - stubs/explorer on PATH, the stand-in for Windows' file browser
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
RUN="$ROOT/run"
export MONO_IOMAP=all
# The shop's own locale where the machine names none (Mono takes the culture from LANG).
case "${LANG:-C}" in C|C.*|POSIX) export LANG=en_US.UTF-8 ;; esac
# libgdiplus with cairo text (scripts/install.sh builds it), for reports laid out in inches
export MONO_CONFIG=/opt/eltalio-gdiplus/mono.config
# The mail tests read the messages the SMTP server keeps here.
export ELTALIO_MAILDIR="$RUN/mail"
export PATH="$ROOT/stubs/explorer:$PATH"
mkdir -p "$RUN/data" "$RUN/mail/cur" "$RUN/mail/new" "$RUN/mail/tmp" "$RUN/logs"
# The sample data's working folder (CompanyInfo.WorkingFolder), where Show Documents makes Documents/<WO number>.
mkdir -p /tmp/eltalio-work

wait_port() { for i in $(seq 1 150); do (exec 3<>/dev/tcp/127.0.0.1/$1) 2>/dev/null && return 0; sleep 0.2; done; echo "nothing listens on port $1" >&2; return 1; }

start_services() {
  # The mail host that Message.vb names resolves to this machine.
  grep -q ' smtp.1and1.com' /etc/hosts || echo '127.0.0.1 smtp.1and1.com' >> /etc/hosts
  if ! (exec 3<>/dev/tcp/127.0.0.1/${ELTALIO_SQL_PORT:-1433}) 2>/dev/null; then
    [ "$1" = fresh ] && rm -f "$RUN"/data/*
    nohup mono "$ROOT/stubs/SqlServer/bin/Debug/net48/SqlServer.exe" --port ${ELTALIO_SQL_PORT:-1433} \
      --data "$RUN/data" --scripts "$ROOT/database" > "$RUN/logs/sqlserver.log" 2>&1 &
  fi
  if ! (exec 3<>/dev/tcp/127.0.0.1/587) 2>/dev/null; then
    nohup /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:587 -c aiosmtpd.handlers.Mailbox "$RUN/mail" > "$RUN/logs/smtp.log" 2>&1 &
  fi
  pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
  wait_port ${ELTALIO_SQL_PORT:-1433} && wait_port 587
}
