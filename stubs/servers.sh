#!/usr/bin/env bash
# Stand-in for the maker's picture server (SFTP) and user-data server (FTP), which cannot be had:
# Debian's sshd on 127.0.0.1:22 with the account kalender, whose pictures (30 small .jpg, ZTitle.jpg
# among them, made here) lie in /NorsaniaOrdner/ (My.Settings.SemServer), and pyftpdlib on
# 127.0.0.1:2121 with the user FTP_USER / FTP_PASSWORD (My.Settings.User / Code), serving the file
# ftp_cynetor with "kalender|<password>". Point My.Settings.SemServerUserdat at ftp://127.0.0.1:2121/.
# Usage (as root): bash stubs/servers.sh start | stop     Stops only what it started, by pid.
set -e
state=/tmp/adventskalender-servers
stop() {
    for pid in "$state"/*.pid; do
        [ -f "$pid" ] && kill "$(cat "$pid")" 2>/dev/null || true
        rm -f "$pid"
    done
}
case "$1" in
start)
    stop
    mkdir -p "$state/ftp" /NorsaniaOrdner /run/sshd
    id kalender >/dev/null 2>&1 || useradd -m -s /bin/sh kalender
    echo "kalender:Tannenbaum24" | chpasswd
    echo "kalender|Tannenbaum24" > "$state/ftp/ftp_cynetor"
    for n in $(seq 1 29); do
        convert -size 40x30 "xc:rgb($((n * 8)),90,$((250 - n * 8)))" "/NorsaniaOrdner/Bild$n.jpg"
    done
    convert -size 40x30 xc:darkgreen /NorsaniaOrdner/ZTitle.jpg
    ssh-keygen -A >/dev/null
    /usr/sbin/sshd -o ListenAddress=127.0.0.1 -o Port=22 -o PasswordAuthentication=yes -o PidFile="$state/sshd.pid"
    /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 2121 -u FTP_USER -P FTP_PASSWORD -d "$state/ftp" >"$state/ftp.log" 2>&1 &
    echo $! > "$state/ftp.pid"
    sleep 1 ;;
stop) stop ;;
*) echo "usage: $0 start|stop" >&2; exit 2 ;;
esac
