#!/bin/bash
# Install step of the Firebird client (part 002, DVPro.exe) and the parts that share its database.
# Run as root after apt installed firebird3.0-server and mono-complete:   sudo bash install.sh
# Idempotent: a second run keeps an existing DVPro.FDB (DVPRO_RECREATE=1 makes a new one).
#  - Firebird 3 server: SYSDBA password "masterkey" (also in /etc/firebird/3.0/SYSDBA.password), started.
#  - data folder $DVPRO_DATA (default /var/lib/dvpro/) with Docs, Idx Data, Tab; Tab/DVPro.FDB made from
#    the client's schema script 002_ZenvaVan/src/Resources/DranoLia.NewDataScript.sql with isql-fb; a default
#    ACL lets user firebird write in the folders made in the data folder.
#  - the registry values the installer writes and the start reads, in Mono's registry files:
#    HKLM and HKCU Software\Melranex\DVPro (no licence key, no trial values).
#  - xdg-utils (the desktop's opener) and CUPS with Debian's PDF printer as the default printer.
#  - Tahoma (Debian's fonts-wine), which the forms are laid out for, where fontconfig finds it.
set -euo pipefail

REPO="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
DATA="${DVPRO_DATA:-/var/lib/dvpro/}"
DATA="${DATA%/}/"
PW=masterkey
SCRIPT="$REPO/002_ZenvaVan/src/Resources/DranoLia.NewDataScript.sql"
FBCONF=/etc/firebird/3.0
VERSION=3.5          # SETTING.DBVERSION of the script; IsCorrectDB compares it with HKLM "version"

# ---- Firebird server -------------------------------------------------------------------------
# Dns.GetHostName() is the server name the programs connect to, and Mono may resolve it to the machine's
# own network address rather than 127.0.0.1: the server listens on all of this machine's addresses.
fb_running() { pidof fbguard >/dev/null 2>&1 || pidof firebird >/dev/null 2>&1; }
if grep -q '^RemoteBindAddress *= *localhost' "$FBCONF/firebird.conf"; then
    sed -i 's/^RemoteBindAddress *=.*/#RemoteBindAddress = localhost/' "$FBCONF/firebird.conf"
    if fb_running; then service firebird3.0 stop >/dev/null 2>&1 || true; fi
fi
if ! fb_running; then
    service firebird3.0 start >/dev/null 2>&1 || true
    if ! fb_running; then
        mkdir -p /var/run/firebird3.0 && chown firebird:firebird /var/run/firebird3.0
        start-stop-daemon --start --quiet --chuid firebird --exec /usr/sbin/fbguard -- -daemon -forever \
            -pidfile /var/run/firebird3.0/firebird.pid || true
    fi
fi
for i in $(seq 1 50); do
    (exec 3<>/dev/tcp/127.0.0.1/3050) 2>/dev/null && break
    sleep 0.2
done

sql_as() {  # sql_as PASSWORD DATABASE SQL
    echo "$3" | isql-fb -q -user SYSDBA -password "$1" "$2" 2>&1
}
pw_ok() { fbsvcmgr localhost:service_mgr user SYSDBA password "$1" action_display_user >/dev/null 2>&1; }
# SYSDBA password: the one the package made (SYSDBA.password) is changed to masterkey once.
if ! pw_ok "$PW"; then
    OLD="$(sed -n 's/^ISC_PASSWORD="\{0,1\}\([^"]*\)"\{0,1\}$/\1/p' "$FBCONF/SYSDBA.password")"
    fbsvcmgr localhost:service_mgr user SYSDBA password "$OLD" action_modify_user sec_username SYSDBA sec_password "$PW"
    pw_ok "$PW" || { echo "install.sh: could not set the SYSDBA password" >&2; exit 1; }
fi
sed -i "s/^ISC_PASSWORD=.*/ISC_PASSWORD=\"$PW\"/" "$FBCONF/SYSDBA.password"

# ---- data folder and DVPro.FDB ---------------------------------------------------------------
mkdir -p "${DATA}Docs" "${DATA}Idx Data" "${DATA}Tab"
chmod 0777 "${DATA}Docs" "${DATA}Idx Data"
chown firebird:firebird "${DATA}Tab"
# Optimise and restore move Tab aside and make it anew, as the user who runs the client: as the
# server's service account can on Windows, user firebird may write in every folder made in the data
# folder (a default ACL, inherited by new folders whatever the umask).
command -v setfacl >/dev/null || { export DEBIAN_FRONTEND=noninteractive
    apt-get install -y -qq acl >/dev/null 2>&1 || { apt-get update -qq && apt-get install -y -qq acl >/dev/null; }; }
setfacl -m d:u:firebird:rwx "$DATA"
DB="${DATA}Tab/DVPro.FDB"
if [ "${DVPRO_RECREATE:-0}" = 1 ] && [ -e "$DB" ]; then
    # No attachment may keep the old file: the server is restarted before it is removed.
    service firebird3.0 restart >/dev/null 2>&1 || true
    for i in $(seq 1 50); do (exec 3<>/dev/tcp/127.0.0.1/3050) 2>/dev/null && break; sleep 0.2; done
    rm -f "$DB"
fi
if [ ! -e "$DB" ]; then
    sql_as "$PW" "" "create database 'localhost:$DB' default character set UTF8;" >/dev/null
    OUT="$(isql-fb -q -bail -user SYSDBA -password "$PW" -i "$SCRIPT" "localhost:$DB" 2>&1)" || {
        echo "$OUT" >&2; rm -f "$DB"; echo "install.sh: the schema script failed" >&2; exit 1; }
fi
# The programs name the database <DocsLocation>Tab\DVPro.FDB with a backslash (MainModule.3.vb
# ServerLogin; 009, 015 and 020 spell it .fdb), and the server, which sees no MONO_IOMAP, takes that
# as a file name: entries of those names in databases.conf lead it to Tab/DVPro.FDB.
grep -vF "${DATA}Tab\\DVPro." "$FBCONF/databases.conf" > "$FBCONF/databases.conf.new" || true
for ext in FDB fdb; do echo "${DATA}Tab\\DVPro.$ext = $DB" >> "$FBCONF/databases.conf.new"; done
cat "$FBCONF/databases.conf.new" > "$FBCONF/databases.conf" && rm -f "$FBCONF/databases.conf.new"

# The log folders the programs write into (%ProgramData%\Melranex, %AppData%\Melranex under Mono).
mkdir -p /usr/share/Melranex "${HOME}/.config/Melranex"
chmod 0777 /usr/share/Melranex

# ---- registry (Mono keeps it in files: a folder per key, lower case, values.xml) --------------
# DBpwd is "masterkey" as the program's own MainModule.Encrypt makes it with the parameters
# ServerLogin (MainModule.3.vb) decrypts with.
DBPWD='8TT7Y+vS8rOdyup57OPj3Q=='
APP="$REPO/002_ZenvaVan/src/bin/Debug/"
USERHOME="$HOME"
if [ -n "${SUDO_USER:-}" ] && [ "$SUDO_USER" != root ]; then USERHOME="$(getent passwd "$SUDO_USER" | cut -d: -f6)"; fi

xml() { local s="$1"; s="${s//&/&amp;}"; s="${s//</&lt;}"; s="${s//>/&gt;}"; printf '%s' "$s"; }
write_key() {  # write_key DIR name=value ...
    local dir="$1"; shift
    mkdir -p "$dir"
    {
        echo "<values>"
        for nv in "$@"; do
            echo "<value name=\"${nv%%=*}\""
            echo "type=\"string\">$(xml "${nv#*=}")</value>"
        done
        echo "</values>"
    } > "$dir/values.xml"
}
write_key /etc/mono/registry/LocalMachine/software/melranex/dvpro \
    "DocsLocation=$DATA" "version=$VERSION" "DBpwd=$DBPWD" "AppPath=$APP" \
    "schBackupLocation=$USERHOME" "schBackupFileName=Melranex Backup" "BackupLocation=$USERHOME" \
    "Alluser=True" "OpenVault=Melranex" "DonotPromptIdx=False" "OCRService=False" "DocsLocation_Local=True"
# HKCU: what RegistryEntry (MainModule.2.vb) writes at a user's first start, with the real DBpwd.
HKCU="$USERHOME/.mono/registry/CurrentUser/software/melranex/dvpro"
write_key "$HKCU" \
    "AppPath=$APP" "DBpwd=$DBPWD" "DVHandle=" "AllUser=True" \
    "optimize=$(date -d '+15 days' +%m/%d/%Y)" "optimizeDays=15" \
    "schBackupLocation=$USERHOME" "BackupLocation=$USERHOME" "RestoreLocation=" \
    "schBackupFileName=Melranex Backup" "UserID=UR0001" "BurningDevice=-1" "FinalizeDisk=false" \
    "CDWriteSpeed=" "DVDWriteSpeed=" "OpenVault=Melranex" "FirstRun=True" "ShowOpenDV=1" "SP=" \
    "step=0" "OCRService=False" "InstallByUs=False" "DonotPromptIdx=False" "DocsLocation=$DATA"
# Keys every Windows machine has, which the programs read: Explorer's "Hidden" setting, the UAC policy
# (no UAC here) and the per-user Run key.
W=/etc/mono/registry/LocalMachine/software/microsoft/windows/currentversion
[ -e "$W/explorer/advanced/values.xml" ] || write_key "$W/explorer/advanced" "Hidden=2"
[ -e "$W/policies/system/values.xml" ] || write_key "$W/policies/system" "EnableLUA=0"
R="$USERHOME/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/run"
[ -e "$R/values.xml" ] || { mkdir -p "$R"; echo "<values></values>" > "$R/values.xml"; }
if [ -n "${SUDO_USER:-}" ] && [ "$SUDO_USER" != root ]; then chown -R "$SUDO_USER" "$USERHOME/.mono"; fi

# ---- desktop opener, PDF printer and Tahoma ---------------------------------------------------
# Open and View hand the fetched file to Process.Start, which Mono 6.8 does not pass on to xdg-open
# (xdg-utils): it answers "Access denied" for a document (README).
# Print needs a printer: CUPS with Debian's PDF printer (cups-pdf) as the default printer "PDF", so a
# print lands in a PDF file (in ~/PDF of the user who prints).
# The forms are laid out for Tahoma: without it fontconfig gives DejaVu Sans, wider and taller, which
# cuts captions and leaves labels blank. fonts-wine holds a Tahoma of Tahoma's metrics in Wine's own
# folder, which fontconfig does not read: links in /usr/local/share/fonts show it.
NEED=""
command -v xdg-open >/dev/null || NEED="$NEED xdg-utils"
command -v cupsd >/dev/null || NEED="$NEED cups"
[ -e /usr/lib/cups/backend/cups-pdf ] || NEED="$NEED printer-driver-cups-pdf"
[ -e /usr/share/wine/fonts/tahoma.ttf ] || NEED="$NEED fonts-wine"
if [ -n "$NEED" ]; then
    export DEBIAN_FRONTEND=noninteractive
    apt-get install -y -qq $NEED >/dev/null 2>&1 || { apt-get update -qq && apt-get install -y -qq $NEED >/dev/null; }
fi
mkdir -p /usr/local/share/fonts/wine
ln -sf /usr/share/wine/fonts/tahoma.ttf /usr/share/wine/fonts/tahomabd.ttf /usr/local/share/fonts/wine/
fc-cache /usr/local/share/fonts >/dev/null 2>&1 || true
# lpstat -r exits 0 whether or not the scheduler runs: its answer is read instead.
cups_up() { LC_ALL=C lpstat -r 2>/dev/null | grep -qx 'scheduler is running'; }
cups_up || service cups start >/dev/null 2>&1 || /usr/sbin/cupsd || true
for i in $(seq 1 50); do cups_up && break; sleep 0.2; done
if cups_up; then
    lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
    lpadmin -d PDF
else
    echo "install.sh: the CUPS scheduler did not start; Print has no printer" >&2
fi

echo "install.sh: Firebird SYSDBA/$PW, database ${DB}, DVPRO_DATA=${DATA}"
