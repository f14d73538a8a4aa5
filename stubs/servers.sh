# Sourced by start.sh and test.sh after env.sh: starts, when not running, the backup servers on
# 127.0.0.1: the web-service stand-in (port 8731, accounts in stubs/FtpWebService/users.xml) and
# Debian's pyftpdlib as the FTP server of the first account (its data in FTP_ROOT, run/ftp unless set).
export FTP_ROOT=${FTP_ROOT:-$ROOT/run/ftp}
mkdir -p "$FTP_ROOT"
listening() { /usr/bin/python3 -c "import socket,sys; socket.create_connection(('127.0.0.1', $1), 1)" 2> /dev/null; }
read -r ftp_port ftp_user ftp_pass < <(/usr/bin/python3 -c "
import xml.etree.ElementTree as ET
u = ET.parse('$ROOT/stubs/FtpWebService/users.xml').getroot().find('user')
print(u.get('ftpHost').split(':')[1], u.get('ftpUser'), u.get('ftpPassword'))")
if ! listening "$ftp_port"; then
    /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p "$ftp_port" -w -d "$FTP_ROOT" -u "$ftp_user" -P "$ftp_pass" > "$ROOT/run/ftp.log" 2>&1 &
    SERVER_PIDS="$SERVER_PIDS $!"
fi
if ! listening 8731; then
    mono "$ROOT/stubs/FtpWebService/bin/Debug/FtpWebService.exe" "$ROOT/stubs/FtpWebService/users.xml" 8731 > "$ROOT/run/webservice.log" 2>&1 &
    SERVER_PIDS="$SERVER_PIDS $!"
fi
for i in $(seq 50); do listening "$ftp_port" && listening 8731 && break; sleep 0.2; done
