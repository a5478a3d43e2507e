-- Platform orders (modelBrilatra part 2): customers, their link to each store's point-of-sale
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
