-- The catalog a store exports (modelBrilatra part 3): departments, products and combos, combo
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
