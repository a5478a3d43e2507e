-- The platform's database (MariaDB), with the columns modelBrilatra's classes use: stores, users,
-- printers, opening hours, rejection reasons and table reservations.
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

-- Platform orders: customers, their link to each store's point-of-sale
-- customer, payment forms, orders, items with their combo sub-items, and the items' add-ons.
-- id_estabelecimento and codigo refer to the store and the product by value, without foreign keys.

CREATE TABLE IF NOT EXISTS cliente (
  idcliente INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  nome VARCHAR(100) NOT NULL DEFAULT '',
  email VARCHAR(100) NOT NULL DEFAULT '',
  tel VARCHAR(20) NOT NULL DEFAULT '',
  cel VARCHAR(20) NOT NULL DEFAULT '',
  cpf VARCHAR(20) NOT NULL DEFAULT '',
  cep VARCHAR(10) NOT NULL DEFAULT '',
  ender VARCHAR(100) NOT NULL DEFAULT '',
  numero VARCHAR(30) NOT NULL DEFAULT '',
  complemento VARCHAR(60) NOT NULL DEFAULT '',
  bairro VARCHAR(60) NOT NULL DEFAULT '',
  cidade VARCHAR(60) NOT NULL DEFAULT '',
  referencia VARCHAR(200) NOT NULL DEFAULT ''
);

-- The point-of-sale customer (clientes.codigo) a platform customer is in one store.
CREATE TABLE IF NOT EXISTS clienteestabelecimento (
  idcliente INT NOT NULL,
  id_estabelecimento INT NOT NULL,
  idclientetaltatix INT NOT NULL,
  PRIMARY KEY (idcliente, id_estabelecimento)
);

CREATE TABLE IF NOT EXISTS formapagamento (
  idformapgto INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  idFormaTaltatix VARCHAR(2) NOT NULL DEFAULT '',
  nome VARCHAR(60) NOT NULL DEFAULT '',
  codigoCartao VARCHAR(10) NOT NULL DEFAULT ''
);

CREATE TABLE IF NOT EXISTS pedido (
  codpedido INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_estabelecimento INT NOT NULL,
  idcliente INT NOT NULL,
  idformapgto INT NOT NULL DEFAULT 0,
  data DATETIME NOT NULL,
  dataEntrega DATETIME NULL,
  dataProducao DATETIME NULL,
  dataConcluido DATETIME NULL,
  producao TINYINT(1) NOT NULL DEFAULT 0,
  entrega TINYINT(1) NOT NULL DEFAULT 0,
  concluido TINYINT(1) NOT NULL DEFAULT 0,
  endereco VARCHAR(100) NOT NULL DEFAULT '',
  numero VARCHAR(30) NOT NULL DEFAULT '',
  complemento VARCHAR(60) NOT NULL DEFAULT '',
  bairro VARCHAR(60) NOT NULL DEFAULT '',
  referencia VARCHAR(200) NOT NULL DEFAULT '',
  telefoneContato VARCHAR(20) NOT NULL DEFAULT '',
  subtotal DECIMAL(12,2) NOT NULL DEFAULT 0,
  taxa DECIMAL(12,2) NOT NULL DEFAULT 0,
  desconto DECIMAL(12,2) NOT NULL DEFAULT 0,
  total DECIMAL(12,2) NOT NULL DEFAULT 0,
  troco DECIMAL(12,2) NOT NULL DEFAULT 0,
  valorPgto DECIMAL(12,2) NOT NULL DEFAULT 0,
  pgtoOnline TINYINT(1) NOT NULL DEFAULT 0,
  retirarNoLocal TINYINT(1) NOT NULL DEFAULT 0,
  retirarLocDef TINYINT(1) NOT NULL DEFAULT 0,
  endLocEspecifico VARCHAR(100) NOT NULL DEFAULT '',
  aplicacao VARCHAR(2) NOT NULL DEFAULT 'P',
  obsentrega VARCHAR(200) NOT NULL DEFAULT '',
  -- N waiting for import, S imported, C import failed
  statusImportacao CHAR(1) NOT NULL DEFAULT 'N',
  codPedidoTaltatix INT NOT NULL DEFAULT 0,
  idEntregaTaltatix BIGINT NOT NULL DEFAULT 0,
  codClienteTaltatix INT NOT NULL DEFAULT 0,
  CodFuncionario INT NOT NULL DEFAULT 0,
  -- '' not answered, S accepted, N rejected
  autorizacaoLoja CHAR(1) NOT NULL DEFAULT '',
  msgAutorizacao_rejeicao VARCHAR(200) NOT NULL DEFAULT '',
  -- set by the platform when the store took too long to answer
  expirado TINYINT(1) NOT NULL DEFAULT 0,
  KEY ix_pedido_estab (id_estabelecimento, statusImportacao),
  KEY ix_pedido_data (id_estabelecimento, data)
);

-- idPedidoItemPai is 0 for an order's items and the combo item's id for its sub-items.
CREATE TABLE IF NOT EXISTS pedidoitem (
  idPedidoItem INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  codpedido INT NOT NULL,
  idPedidoItemPai INT NOT NULL DEFAULT 0,
  codigo INT NOT NULL,
  qtd DECIMAL(12,3) NOT NULL DEFAULT 1,
  valor DECIMAL(12,2) NOT NULL DEFAULT 0,
  total DECIMAL(12,2) NOT NULL DEFAULT 0,
  obs VARCHAR(200) NOT NULL DEFAULT '',
  valorObs DECIMAL(12,2) NOT NULL DEFAULT 0,
  vinculo INT NOT NULL DEFAULT 0,
  KEY ix_pedidoitem_pedido (codpedido)
);

CREATE TABLE IF NOT EXISTS pedidoitemadicional (
  idPedidoItemAdicional INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  idPedidoItem INT NOT NULL,
  codobs INT NOT NULL,
  descricao VARCHAR(100) NOT NULL DEFAULT '',
  quant DECIMAL(12,3) NOT NULL DEFAULT 1,
  valor DECIMAL(12,2) NOT NULL DEFAULT 0,
  KEY ix_adicional_item (idPedidoItem)
);

-- The catalog a store exports: departments, products and combos, combo
-- options with their products, and notes with their department and product links.
-- Rows are keyed by the store and the point-of-sale's code, without foreign keys.

CREATE TABLE IF NOT EXISTS depto (
  id_estabelecimento INT NOT NULL,
  codigo INT NOT NULL,
  nome VARCHAR(60) NOT NULL DEFAULT '',
  situacao VARCHAR(10) NOT NULL DEFAULT '',
  completa1und VARCHAR(1) NOT NULL DEFAULT 'N',
  deptoweb VARCHAR(1) NOT NULL DEFAULT 'S',
  deptosvinculados VARCHAR(200) NOT NULL DEFAULT '',
  PRIMARY KEY (id_estabelecimento, codigo)
);

-- combo 1 for a combo; ativo 0 for a product taken out of the store's list.
CREATE TABLE IF NOT EXISTS produto (
  id_estabelecimento INT NOT NULL,
  codigo INT NOT NULL,
  codigo_pdv INT NOT NULL DEFAULT 0,
  nome VARCHAR(100) NOT NULL DEFAULT '',
  tipo VARCHAR(3) NOT NULL DEFAULT '',
  depart INT NOT NULL DEFAULT 0,
  maior VARCHAR(1) NOT NULL DEFAULT '',
  descric VARCHAR(500) NOT NULL DEFAULT '',
  finalidade VARCHAR(30) NOT NULL DEFAULT '',
  vendaporfracao VARCHAR(10) NOT NULL DEFAULT '',
  produtowebdiasemana VARCHAR(20) NOT NULL DEFAULT '',
  promocaowebdiasemana VARCHAR(20) NOT NULL DEFAULT '',
  pvenda DECIMAL(12,2) NOT NULL DEFAULT 0,
  promocao DECIMAL(12,2) NOT NULL DEFAULT 0,
  epreco DECIMAL(12,2) NOT NULL DEFAULT 0,
  ppromoentrega DECIMAL(12,2) NOT NULL DEFAULT 0,
  precobalcao DECIMAL(12,2) NOT NULL DEFAULT 0,
  precopromocaobalcao DECIMAL(12,2) NOT NULL DEFAULT 0,
  precoweb DECIMAL(12,2) NOT NULL DEFAULT 0,
  precowebpromocao DECIMAL(12,2) NOT NULL DEFAULT 0,
  combo TINYINT NOT NULL DEFAULT 0,
  ativo TINYINT NOT NULL DEFAULT 1,
  PRIMARY KEY (id_estabelecimento, codigo)
);

-- An option of combo codcombo: a fixed product (idproduto) or a choice from a department (iddepto).
CREATE TABLE IF NOT EXISTS opcaocombo (
  idopcaocombo INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_estabelecimento INT NOT NULL,
  codcombo INT NOT NULL,
  idproduto INT NOT NULL DEFAULT 0,
  iddepto INT NOT NULL DEFAULT 0,
  nome VARCHAR(60) NOT NULL DEFAULT '',
  quantidademin INT NOT NULL DEFAULT 0,
  quantidademax INT NOT NULL DEFAULT 0,
  sequencia INT NOT NULL DEFAULT 0,
  valor DECIMAL(12,2) NOT NULL DEFAULT 0,
  fracionado TINYINT NOT NULL DEFAULT 0,
  valorprod TINYINT NOT NULL DEFAULT 0,
  KEY (id_estabelecimento, codcombo)
);

CREATE TABLE IF NOT EXISTS produtoopcaocombo (
  idprodutoopcaocombo INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  idopcaocombo INT NOT NULL,
  codproduto INT NOT NULL,
  nome VARCHAR(100) NOT NULL DEFAULT '',
  vendaporfracao VARCHAR(10) NOT NULL DEFAULT '',
  pvenda DECIMAL(12,2) NOT NULL DEFAULT 0,
  KEY (idopcaocombo)
);

-- grupo 1 for a group of notes; codgrupo the group a note belongs to (0 none).
CREATE TABLE IF NOT EXISTS observac (
  id_estabelecimento INT NOT NULL,
  codigo INT NOT NULL,
  descricao VARCHAR(100) NOT NULL DEFAULT '',
  valor DECIMAL(12,2) NOT NULL DEFAULT 0,
  produtoestoque INT NOT NULL DEFAULT 0,
  qtdevinculoaoproduto DECIMAL(12,3) NOT NULL DEFAULT 0,
  grupo TINYINT NOT NULL DEFAULT 0,
  codgrupo INT NOT NULL DEFAULT 0,
  PRIMARY KEY (id_estabelecimento, codigo)
);

CREATE TABLE IF NOT EXISTS observacdepto (
  id_estabelecimento INT NOT NULL,
  codobs INT NOT NULL,
  coddepto INT NOT NULL,
  PRIMARY KEY (id_estabelecimento, codobs, coddepto)
);

CREATE TABLE IF NOT EXISTS observacproduto (
  id_estabelecimento INT NOT NULL,
  codobs INT NOT NULL,
  codproduto INT NOT NULL,
  PRIMARY KEY (id_estabelecimento, codobs, codproduto)
);
