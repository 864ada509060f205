#!/usr/bin/env bash
# Local SFTP server standing in for the handheld's office server: a separate instance of Debian's
# openssh-server (/usr/sbin/sshd) on 127.0.0.1 with its own config, host key, pid file and log in a
# state folder (the system's sshd and its config are not touched), an SFTP-only user with a password,
# and the tree the program expects under /home/Leadwater/ (absolute paths, so no chroot):
#   Download/DeviceLeadWater<yyyyMMddHHmm>.sdf   SQLite, from src/DeviceLeadWater.sql + stubs/sample-data.sql
#                                                + the SampleInventoryFromField table and the
#                                                FixtureList columns Login_Load adds
#   Program/                                     update CABs would go here (none)
#   <UnitID>/version/WELDALIAVersion.txt         first line = the program's own version, so no update
#   <UnitID>/                                    uploads land here (owned by the user)
# Re-run safe: stops the instance it started before (found by its pid file), rebuilds the database,
# keeps uploads. Needs root. `sftp-server.sh stop` only stops it.
# Environment: RENNOLOR_SFTP_PORT (2222), RENNOLOR_SFTP_USER (leadwater), RENNOLOR_SFTP_PASSWORD
# (leadwater), RENNOLOR_UNIT_ID (9999), RENNOLOR_SFTP_STATE (/tmp/rennolor-sftp),
# RENNOLOR_SFTP_VERSION (default: the number in src/Startup.Designer.vb's version label).
set -euo pipefail

HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
SRC="$HERE/../src"
PORT="${RENNOLOR_SFTP_PORT:-2222}"
SUSER="${RENNOLOR_SFTP_USER:-leadwater}"
SPASS="${RENNOLOR_SFTP_PASSWORD:-leadwater}"
UNIT="${RENNOLOR_UNIT_ID:-9999}"
STATE="${RENNOLOR_SFTP_STATE:-/tmp/rennolor-sftp}"
ROOT=/home/Leadwater
CONF="$STATE/sshd_config"
PIDF="$STATE/sshd.pid"

die() { echo "sftp-server.sh: $*" >&2; exit 1; }
[ "$(id -u)" = 0 ] || die "must run as root (it creates a user and starts sshd)"
[ -x /usr/sbin/sshd ] || die "/usr/sbin/sshd missing: apt-get install openssh-server"

stop_old() {
    if [ -s "$PIDF" ]; then
        local pid; pid="$(cat "$PIDF")"
        # only the sshd this script started: its command line names our config
        if [ -r "/proc/$pid/cmdline" ] && tr '\0' ' ' <"/proc/$pid/cmdline" | grep -qF -- "$CONF"; then
            kill "$pid"
            for _ in $(seq 50); do [ -d "/proc/$pid" ] || break; sleep 0.1; done
        fi
        rm -f "$PIDF"
    fi
}

mkdir -p "$STATE"
stop_old
if [ "${1:-}" = stop ]; then echo "stopped"; exit 0; fi
command -v sqlite3 >/dev/null || die "sqlite3 missing: apt-get install sqlite3"

# --- user: SFTP only, password login, home = the server tree
if ! id -u "$SUSER" >/dev/null 2>&1; then
    useradd --no-create-home --home-dir "$ROOT" --shell /usr/sbin/nologin "$SUSER"
fi
echo "$SUSER:$SPASS" | chpasswd

# --- the server tree
install -d -m 755 -o root -g root "$ROOT" "$ROOT/Download" "$ROOT/Program"
install -d -m 755 -o "$SUSER" -g "$SUSER" "$ROOT/$UNIT" "$ROOT/$UNIT/version"

VERSION="${RENNOLOR_SFTP_VERSION:-}"
if [ -z "$VERSION" ]; then
    # Startup.vb stores Mid(label, 8, 5) trimmed; the label is "Version 2.29 2024-06-20"
    VERSION="$(sed -n 's/.*version\.Text = "Version \([^ "]*\).*/\1/p' "$SRC/Startup.Designer.vb" 2>/dev/null | head -n1)"
    VERSION="${VERSION:-2.29}"
fi
printf '%s\n' "$VERSION" >"$ROOT/$UNIT/version/WELDALIAVersion.txt"
chown "$SUSER:$SUSER" "$ROOT/$UNIT/version/WELDALIAVersion.txt"

SCHEMA="$SRC/DeviceLeadWater.sql"
[ -s "$SCHEMA" ] || die "schema $SCHEMA missing"
STAMP="$(date +%Y%m%d%H%M)"
DB="$ROOT/Download/DeviceLeadWater$STAMP.sdf"
TMPDB="$STATE/DeviceLeadWater.sdf.new"
rm -f "$TMPDB"
sqlite3 -bail "$TMPDB" <"$SCHEMA"
sqlite3 -bail "$TMPDB" <"$HERE/sample-data.sql"
# The office's database is a working one: it already holds the SampleInventoryFromField table and
# the FixtureList columns that Login_Load (FixFixtureList) adds on the device, and that Log In and
# the home screens read as soon as it is installed, before the program starts again.
grep -o "Alter Table fixtureList ADD [^;]*;" "$SRC/Login.FixFixtureList.vb" | sqlite3 -bail "$TMPDB"
sqlite3 -bail "$TMPDB" <<'SQL'
CREATE TABLE SampleInventoryFromField (WELDALIASampleID nvarchar(25) COLLATE NOCASE NOT NULL, FixtureRef nchar(7) COLLATE NOCASE NOT NULL,
    SampleDate nvarchar(25) COLLATE NOCASE, CONSULTANT nvarchar(25) COLLATE NOCASE, EnteredBy nvarchar(25) COLLATE NOCASE,
    EnteredDTG datetime, SampleType nvarchar(10) COLLATE NOCASE NOT NULL, SampleSequenceNumber nchar(4) COLLATE NOCASE,
    ProjectNumber nvarchar(25) COLLATE NOCASE);
CREATE UNIQUE INDEX PK_SampleInventoryFromField ON SampleInventoryFromField (WELDALIASampleID, FixtureRef);
CREATE INDEX SampleIDIndex ON SampleInventoryFromField (WELDALIASampleID);
SQL
rm -f "$ROOT"/Download/DeviceLeadWater[0-9]*.sdf   # one database, the newest
install -m 644 -o root -g root "$TMPDB" "$DB"
rm -f "$TMPDB"

# --- sshd of its own
[ -f "$STATE/ssh_host_ed25519_key" ] || ssh-keygen -q -t ed25519 -N '' -f "$STATE/ssh_host_ed25519_key"
[ -f "$STATE/ssh_host_rsa_key" ] || ssh-keygen -q -t rsa -b 3072 -N '' -f "$STATE/ssh_host_rsa_key"
cat >"$CONF" <<EOF
# written by stubs/sftp-server.sh
Port $PORT
ListenAddress 127.0.0.1
HostKey $STATE/ssh_host_ed25519_key
HostKey $STATE/ssh_host_rsa_key
PidFile $PIDF
UsePAM no
PasswordAuthentication yes
PubkeyAuthentication yes
KbdInteractiveAuthentication no
PermitRootLogin no
AllowUsers $SUSER
AllowTcpForwarding no
X11Forwarding no
Subsystem sftp internal-sftp
ForceCommand internal-sftp
EOF
mkdir -p /run/sshd   # privilege separation folder, normally made by the system service
/usr/sbin/sshd -t -f "$CONF"
/usr/sbin/sshd -f "$CONF" -E "$STATE/sshd.log"
for _ in $(seq 50); do [ -s "$PIDF" ] && break; sleep 0.1; done
[ -s "$PIDF" ] || die "sshd did not start; see $STATE/sshd.log"

cat <<EOF
SFTP server running (sshd pid $(cat "$PIDF"), log $STATE/sshd.log)
  server   127.0.0.1
  port     $PORT
  user     $SUSER
  password $SPASS
  tree     $ROOT: Download/$(basename "$DB"), Program/, $UNIT/version/WELDALIAVersion.txt ($VERSION)
In the program's Setup screen set these four; stop with: $0 stop
EOF
