-- The platform's database (MariaDB), part 1: stores, users, printers, opening hours, rejection
-- reasons and table reservations, with the columns modelBrilatra's classes use.
CREATE TABLE IF NOT EXISTS estabelecimento (
  id_estabelecimento INT AUTO_INCREMENT PRIMARY KEY,
  nome VARCHAR(100) NOT NULL DEFAULT '',
  cnpj VARCHAR(20) NOT NULL DEFAULT '',
  fone VARCHAR(20) NOT NULL DEFAULT '',
  situacao VARCHAR(10) NOT NULL DEFAULT 'FECHADO',
  status TINYINT(1) NOT NULL DEFAULT 1,
  taltatix CHAR(1) NOT NULL DEFAULT 'N',
  maquino_moventra INT NOT NULL DEFAULT 0,
  autorizacaopedido TINYINT(1) NOT NULL DEFAULT 0,
  servidoremail VARCHAR(100) NOT NULL DEFAULT '',
  email VARCHAR(100) NOT NULL DEFAULT '',
  senhaemail VARCHAR(100) NOT NULL DEFAULT '',
  enviaremailnotificacaocliente CHAR(1) NOT NULL DEFAULT 'N',
  habilitaSSL CHAR(1) NOT NULL DEFAULT 'N',
  imprimirComandoEntrega CHAR(1) NOT NULL DEFAULT 'N',
  imprimir2ViaComandoEntrega CHAR(1) NOT NULL DEFAULT 'N',
  imprimirCodProdCmdEntrega CHAR(1) NOT NULL DEFAULT 'N',
  aberturaFechamentoAuto CHAR(1) NOT NULL DEFAULT 'N',
  idImpressora INT NOT NULL DEFAULT 0,
  macGerenciador VARCHAR(20) NOT NULL DEFAULT '',
  nomeMaqGerenciador VARCHAR(100) NOT NULL DEFAULT '',
  -- Last time the manager polled, and whether it is running ('S') or was closed ('N').
  dataConsultaGerenciador DATETIME NULL,
  gerenciadorAberto CHAR(1) NOT NULL DEFAULT 'N'
);

-- funcao: 'Administrador Loja' or 'Administrador Brilatra'.
CREATE TABLE IF NOT EXISTS usuario (
  idusuario INT AUTO_INCREMENT PRIMARY KEY,
  nome VARCHAR(100) NOT NULL DEFAULT '',
  email VARCHAR(100) NOT NULL UNIQUE,
  senha VARCHAR(100) NOT NULL,
  funcao VARCHAR(30) NOT NULL
);

-- The stores a store administrator administers.
CREATE TABLE IF NOT EXISTS usuario_estabelecimento (
  idusuario INT NOT NULL,
  id_estabelecimento INT NOT NULL,
  PRIMARY KEY (idusuario, id_estabelecimento),
  FOREIGN KEY (idusuario) REFERENCES usuario (idusuario) ON DELETE CASCADE,
  FOREIGN KEY (id_estabelecimento) REFERENCES estabelecimento (id_estabelecimento) ON DELETE CASCADE
);

CREATE TABLE IF NOT EXISTS impressora (
  idImpressora INT AUTO_INCREMENT PRIMARY KEY,
  caminho VARCHAR(200) NOT NULL DEFAULT '',
  pulo INT NOT NULL DEFAULT 0,
  nroColunas INT NOT NULL DEFAULT 48,
  guilhotina CHAR(1) NOT NULL DEFAULT 'N',
  controleDeFluxo CHAR(1) NOT NULL DEFAULT 'N'
);

-- dia: 0 Sunday to 6 Saturday.
CREATE TABLE IF NOT EXISTS horario_funcionamento (
  idHorarioFuncionamento INT AUTO_INCREMENT PRIMARY KEY,
  id_estabelecimento INT NOT NULL,
  dia TINYINT NOT NULL,
  horaAbertura TIME NOT NULL,
  horaFechamento TIME NOT NULL,
  FOREIGN KEY (id_estabelecimento) REFERENCES estabelecimento (id_estabelecimento) ON DELETE CASCADE
);

CREATE TABLE IF NOT EXISTS motivo (
  idMotivo INT AUTO_INCREMENT PRIMARY KEY,
  id_estabelecimento INT NOT NULL,
  descricao VARCHAR(200) NOT NULL,
  FOREIGN KEY (id_estabelecimento) REFERENCES estabelecimento (id_estabelecimento) ON DELETE CASCADE
);

-- status 'X' marks a late reservation; frmPrincipal turns it to 'P' when it lists them.
CREATE TABLE IF NOT EXISTS reservamesa (
  codigo INT AUTO_INCREMENT PRIMARY KEY,
  id_estabelecimento INT NOT NULL,
  nomeCliente VARCHAR(100) NOT NULL DEFAULT '',
  telefone VARCHAR(20) NOT NULL DEFAULT '',
  dataReserva DATETIME NOT NULL,
  qtdPessoas INT NOT NULL DEFAULT 1,
  status CHAR(1) NOT NULL DEFAULT 'A',
  FOREIGN KEY (id_estabelecimento) REFERENCES estabelecimento (id_estabelecimento) ON DELETE CASCADE
);
