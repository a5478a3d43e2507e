-- The point-of-sale's database (SQL Server in the store), in MariaDB's dialect, as the SQL Server
-- stand-in stubs/TdsServer serves it: only the tables and columns the program reads and writes.
-- Department and ticket codes are CHAR(3), right-aligned as the program pads them ("  5").

CREATE TABLE config (
  codloja INT NOT NULL
);

CREATE TABLE depto (
  codigo CHAR(3) NOT NULL PRIMARY KEY,
  nome VARCHAR(40) NOT NULL DEFAULT '',
  finalidade VARCHAR(30) NULL,
  situacao VARCHAR(10) NULL,
  completa1und VARCHAR(1) NULL,
  deptosVinculados VARCHAR(200) NULL
);

CREATE TABLE produto (
  codigo INT NOT NULL PRIMARY KEY,
  nome VARCHAR(50) NOT NULL DEFAULT '',
  nomei VARCHAR(50) NULL,
  tipo VARCHAR(3) NULL,
  barra VARCHAR(13) NULL,
  depart CHAR(3) NULL,
  pcusto DECIMAL(12,2) NULL,
  pmedio DECIMAL(12,2) NULL,
  pcompra DECIMAL(12,2) NULL,
  pvenda DECIMAL(12,2) NULL,
  promocao DECIMAL(12,2) NULL,
  pvenda2 DECIMAL(12,2) NULL,
  epreco DECIMAL(12,2) NULL,
  ppromoentrega DECIMAL(12,2) NULL,
  precoe DECIMAL(12,2) NULL,
  precoBalcao DECIMAL(12,2) NULL,
  precoPromocaoBalcao DECIMAL(12,2) NULL,
  precoweb DECIMAL(12,2) NULL,
  precowebpromocao DECIMAL(12,2) NULL,
  impresso VARCHAR(10) NULL,
  impresse VARCHAR(10) NULL,
  cozinha VARCHAR(10) NULL,
  cozinhe VARCHAR(10) NULL,
  comissao VARCHAR(10) NULL,
  finalidade VARCHAR(30) NULL,
  grupovenda VARCHAR(10) NULL,
  grupoproducao VARCHAR(10) NULL,
  maior VARCHAR(1) NULL,
  tipoe DECIMAL(12,3) NULL,
  plucro DECIMAL(12,2) NULL,
  lucre DECIMAL(12,2) NULL,
  codloja INT NULL,
  foto VARCHAR(200) NULL,
  semanaProm VARCHAR(7) NULL,
  horarioprom VARCHAR(8) NULL,
  esto VARCHAR(1) NULL,
  descric VARCHAR(300) NULL,
  pontos DECIMAL(12,2) NULL,
  vendaporfracao VARCHAR(3) NULL,
  estoque DECIMAL(12,3) NULL,
  fiscal VARCHAR(3) NULL,
  codncm VARCHAR(10) NULL,
  fidelizacao1x10 VARCHAR(1) NULL,
  menor VARCHAR(1) NULL,
  meio DECIMAL(12,2) NULL,
  PRODUTOWEBDIASEMANA VARCHAR(7) NULL,
  promocaowebdiasemana VARCHAR(7) NULL
);

CREATE TABLE observac (
  codigo INT NOT NULL PRIMARY KEY,
  descricao VARCHAR(60) NOT NULL DEFAULT '',
  valor DECIMAL(12,2) NULL,
  qtdeVinculoAoProduto DECIMAL(12,3) NULL,
  ProdutoEstoque INT NULL,
  nivel INT NULL,
  codGrupoobservac INT NULL
);

CREATE TABLE obsdepto (
  codobs INT NOT NULL,
  coddepto CHAR(3) NOT NULL,
  PRIMARY KEY (codobs, coddepto)
);

CREATE TABLE obsproduto (
  codobs INT NOT NULL,
  codproduto INT NOT NULL,
  PRIMARY KEY (codobs, codproduto)
);

CREATE TABLE opcaocombo (
  idOpcaoCombo INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  codCombo INT NOT NULL,
  codproduto INT NULL,
  codDepto CHAR(3) NULL,
  descricao VARCHAR(60) NULL,
  quantidade DECIMAL(12,3) NULL,
  qtdeMinima DECIMAL(12,3) NULL,
  valorUni DECIMAL(12,2) NULL,
  valorTotal DECIMAL(12,2) NULL,
  sequencia INT NULL,
  cobrarprecoproduto VARCHAR(1) NULL
);

CREATE TABLE opcaocomboproduto (
  idOpcaoCombo INT NOT NULL,
  codProduto INT NOT NULL,
  PRIMARY KEY (idOpcaoCombo, codProduto)
);

CREATE TABLE clientes (
  codigo INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  codloja INT NULL,
  nome VARCHAR(100) NULL,
  ender VARCHAR(100) NULL,
  numero VARCHAR(30) NULL,
  enderent VARCHAR(130) NULL,
  cep VARCHAR(8) NULL,
  bairro VARCHAR(45) NULL,
  obscli VARCHAR(200) NULL,
  cidade VARCHAR(60) NULL,
  fone VARCHAR(12) NULL,
  celular VARCHAR(12) NULL,
  cpf VARCHAR(14) NULL,
  email VARCHAR(100) NULL
);

-- Payment methods, one set per store (codloja).
CREATE TABLE ticket (
  codigo CHAR(3) NOT NULL,
  codloja INT NOT NULL,
  nome VARCHAR(50) NULL,
  bairro VARCHAR(20) NULL,
  banco VARCHAR(3) NULL,
  codfinalizadora VARCHAR(2) NULL,
  idformabrilatra INT NULL,
  PRIMARY KEY (codloja, codigo)
);

CREATE TABLE entrega (
  identrega INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  empresa VARCHAR(1) NULL,
  codloja INT NULL,
  numero INT NULL,
  LocalParaRetirar VARCHAR(30) NULL,
  cliente INT NULL,
  nomcliente VARCHAR(100) NULL,
  datac DATETIME NULL,
  dataentrega DATETIME NULL,
  subtotal DECIMAL(12,2) NULL,
  total DECIMAL(12,2) NULL,
  desconto DECIMAL(12,2) NULL,
  funcionari INT NULL,
  baixa VARCHAR(1) NULL,
  tipo VARCHAR(1) NULL,
  tarifa DECIMAL(12,2) NULL,
  hora VARCHAR(8) NULL,
  troco DECIMAL(12,2) NULL,
  fiado VARCHAR(1) NULL,
  forma VARCHAR(10) NULL,
  formaCartao VARCHAR(3) NULL,
  fone VARCHAR(13) NULL,
  endereco VARCHAR(130) NULL,
  bairro VARCHAR(45) NULL,
  obscli VARCHAR(80) NULL,
  situacaoPgto VARCHAR(1) NULL,
  cpf VARCHAR(14) NULL,
  obs VARCHAR(200) NULL,
  impresso VARCHAR(10) NULL,
  entregador INT NULL,
  expedido VARCHAR(1) NULL,
  delivery VARCHAR(1) NULL,
  numeropedidoDelivery VARCHAR(20) NULL,
  plataforma VARCHAR(20) NULL,
  pedidoFinalizado VARCHAR(1) NULL
);

-- Order items.
CREATE TABLE moventra (
  idmoventra INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  empresa VARCHAR(1) NULL,
  datac DATETIME NULL,
  cliente INT NULL,
  numero INT NULL,
  produto INT NULL,
  nomeprod VARCHAR(50) NULL,
  coza VARCHAR(10) NULL,
  cozb VARCHAR(10) NULL,
  impra VARCHAR(10) NULL,
  imprb VARCHAR(10) NULL,
  fiscal VARCHAR(3) NULL,
  depart CHAR(3) NULL,
  valor DECIMAL(12,2) NULL,
  quant DECIMAL(12,3) NULL,
  tipo VARCHAR(3) NULL,
  obs VARCHAR(500) NULL,
  cancela VARCHAR(1) NULL,
  indiceagru VARCHAR(5) NULL,
  impresso VARCHAR(10) NULL,
  impresse VARCHAR(10) NULL,
  impressowinvideo VARCHAR(1) NULL,
  impressewinvideo VARCHAR(1) NULL,
  valorreal DECIMAL(12,2) NULL,
  hora VARCHAR(8) NULL,
  grupo VARCHAR(10) NULL,
  maquino INT NULL,
  valobs DECIMAL(12,2) NULL,
  codloja INT NULL,
  funcionar INT NULL,
  id_entrega INT NULL,
  idpedidoItemBrilatra INT NULL,
  combo CHAR(1) NULL,
  idcombo INT NULL
);

-- Add-ons of an order item.
CREATE TABLE obslancada (
  idobslancada INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  idmoventra INT NOT NULL,
  codobs INT NULL,
  descricao VARCHAR(60) NULL,
  quantidade DECIMAL(12,3) NULL,
  valor DECIMAL(12,2) NULL,
  situacao VARCHAR(1) NULL,
  codProduto INT NULL,
  dosagemVinculadaObs DECIMAL(12,3) NULL
);

-- Creates the customer row of store vcodloja and returns its codigo as a result set.
DELIMITER //
CREATE PROCEDURE insereCliente(IN vcodloja INT)
BEGIN
  INSERT INTO clientes (codloja) VALUES (vcodloja);
  SELECT codigo FROM clientes WHERE codigo = LAST_INSERT_ID();
END //
DELIMITER ;
