#!/usr/bin/env bash
# Starts the program on the current DISPLAY: the servers up with the rows the start needs, the
# configuration files beside the exe, then mono GerenciadorBrilatra.exe.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
cd "$root"
dotnet build GerenciadorBrilatra.slnx -nologo -v q
exe=src/bin/Debug
# MONO_IOMAP maps the backslashes but not the case, and the start also looks for modelbrilatra.dll.
ln -sf modelBrilatra.dll "$exe/modelbrilatra.dll"
# Mono leaves System.Management unimplemented: the stand-in lies beside the exe for Mono runs.
cp stubs/System.Management/bin/Debug/System.Management.dll "$exe/"
bash stubs/servers.sh start
sql() { mariadb --socket="${BRILATRA_STATE:-/tmp/brilatra-servers}/mysqld.sock" -uroot "$@"; }
sql brilatra <<'SQL'
INSERT INTO estabelecimento (id_estabelecimento, nome, cnpj, situacao, taltatix) VALUES (1, 'Loja Exemplo', '12.345.678/0001-95', 'ABERTO', 'S');
INSERT INTO usuario (idusuario, nome, email, senha, funcao) VALUES (1, 'Administrador', 'admin@loja.example', 'admin', 'Administrador Loja');
INSERT INTO usuario_estabelecimento (idusuario, id_estabelecimento) VALUES (1, 1);
SQL
sql taltatix -e "INSERT INTO config (codloja) VALUES (1)"
printf 'id_estabelecimento=1\r\nCNPJ=12.345.678/0001-95\r\nINICIARAUTO=1\r\n' > "$exe/configGerenciador.txt"
# Data Source must be the last entry: dados.GetConSQL drops the file's last character.
printf '[oledb]\r\nProvider=SQLOLEDB.1;User ID=sa;Initial Catalog=taltatix;Data Source=127.0.0.1\n' > "$exe/TALTATIX.UDL"
mkdir -p "$HOME/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/run"
cd "$exe"
MONO_IOMAP=all exec mono GerenciadorBrilatra.exe
