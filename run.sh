#!/usr/bin/env bash
# AcessoRemoto: install, services, build, tests and start on Debian (see README.md).
#   ./run.sh test              install what is needed, start the services, build, run the tests
#   ./run.sh start "<command>" start the program with a SISFOR command line, on $DISPLAY or Xvfb
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
RUN=$ROOT/src/bin/Debug/net48
FTP_DIR=${FTP_DIR:-/tmp/acessoremoto-ftp}
MAIL_DIR=${MAIL_DIR:-/tmp/acessoremoto-mail}
export MONO_IOMAP=all LANG=pt_BR.UTF-8 DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1 DOTNET_CLI_UI_LANGUAGE=en

install() {
  local pkgs="mono-devel libgdiplus xvfb xauth mariadb-server python3-pyftpdlib python3-aiosmtpd"
  if ! dpkg -s $pkgs >/dev/null 2>&1; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $pkgs >/dev/null
  fi
}

hosts() {
  grep -q "ftp.midalix.example" /etc/hosts || echo "127.0.0.1 ftp.midalix.example smtp.midalix.example" >> /etc/hosts
}

mariadb_up() {
  if ! mariadb-admin ping >/dev/null 2>&1; then
    service mariadb start >/dev/null 2>&1 || (mysqld_safe >/dev/null 2>&1 &)
    for _ in $(seq 30); do mariadb-admin ping >/dev/null 2>&1 && break; sleep 1; done
  fi
  if ! mariadb -e "use sisfor" >/dev/null 2>&1; then
    mariadb -e "CREATE DATABASE sisfor CHARACTER SET utf8mb4;
      CREATE USER IF NOT EXISTS 'sisoper'@'localhost' IDENTIFIED BY '<db_password>';
      CREATE USER IF NOT EXISTS 'sisoper'@'127.0.0.1' IDENTIFIED BY '<db_password>';
      GRANT ALL ON sisfor.* TO 'sisoper'@'localhost'; GRANT ALL ON sisfor.* TO 'sisoper'@'127.0.0.1';"
    mariadb --default-character-set=utf8mb4 sisfor < src/sisfor.sql
    sed "s#/usr/bin/xdg-open#$ROOT/stubs/navegador.sh#" src/sisfor-exemplo.sql | mariadb --default-character-set=utf8mb4 sisfor
  fi
}

xvfb_up() {
  if [ -z "${DISPLAY:-}" ]; then
    export DISPLAY=:99
    if ! pgrep -x Xvfb >/dev/null; then
      rm -f /tmp/.X99-lock /tmp/.X11-unix/X99
      (Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &)
    fi
    for _ in $(seq 20); do [ -e /tmp/.X11-unix/X99 ] && break; sleep 0.5; done
  fi
}

ftp_up() {
  mkdir -p "$FTP_DIR/web/rec" "$FTP_DIR/web/work" "$FTP_DIR/web/sisfor"
  if ! (exec 3<>/dev/tcp/127.0.0.1/21) 2>/dev/null; then
    (/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 21 -w -d "$FTP_DIR" -u ftpusuario -P '<ftp_password>' >/tmp/acessoremoto-ftp.log 2>&1 &)
    for _ in $(seq 20); do (exec 3<>/dev/tcp/127.0.0.1/21) 2>/dev/null && break; sleep 0.5; done
  fi
}

smtp_up() {
  if ! (exec 3<>/dev/tcp/127.0.0.1/25) 2>/dev/null; then
    (/usr/bin/python3 -m aiosmtpd -n -u -l 127.0.0.1:25 -c aiosmtpd.handlers.Mailbox "$MAIL_DIR" >/tmp/acessoremoto-smtp.log 2>&1 &)
    for _ in $(seq 20); do (exec 3<>/dev/tcp/127.0.0.1/25) 2>/dev/null && break; sleep 0.5; done
  fi
}

services() { hosts; mariadb_up; xvfb_up; ftp_up; smtp_up; }

build() { dotnet build -v q --nologo "$1"; }

case "${1:-}" in
  test)
    install; services; build tests/AcessoRemoto.Tests
    dotnet test tests/AcessoRemoto.Tests --nologo --no-build | tee /tmp/acessoremoto-test.log
    sed -nE 's/.*Failed: +([0-9]+), Passed: +([0-9]+).*/\2 passed, \1 failed/p' /tmp/acessoremoto-test.log ;;
  start)
    install; services; build src/AcessoRemoto.vbproj
    mkdir -p "$RUN/Foto" "$RUN/Boleto Internet"
    cd "$RUN" && exec mono AcessoRemoto.exe "${2:-}" ;;
  *) echo "usage: $0 test | start \"<command>\"" >&2; exit 2 ;;
esac
