-- Schema of the SISFOR database that AcessoRemoto reads (MariaDB): the tables and columns its
-- jobs name. Created by run.sh when the database is absent.
CREATE TABLE IF NOT EXISTS tb_empresa (
  tb_empresa_codigo    INT NOT NULL PRIMARY KEY,
  tb_empresa_nome      VARCHAR(60),
  tb_empresa_navegador VARCHAR(255),
  tb_empresa_panofundo VARCHAR(255),
  tb_empresa_logo      VARCHAR(255),
  tb_empresa_ativo     CHAR(1) DEFAULT '1'
);
CREATE TABLE IF NOT EXISTS tb_parametro (
  tb_ccustog_nome    VARCHAR(40) NOT NULL,
  tb_parametro_nome  VARCHAR(40) NOT NULL,
  tb_parametro_tipo  INT NOT NULL,
  tb_parametro_seq   INT NOT NULL,
  tb_parametro_opcao VARCHAR(100),
  tb_parametro_ativo CHAR(1),
  PRIMARY KEY (tb_ccustog_nome, tb_parametro_nome, tb_parametro_tipo, tb_parametro_seq)
);
CREATE TABLE IF NOT EXISTS tb_centrocusto (
  tb_centrocusto_codigo INT NOT NULL PRIMARY KEY,
  tb_centrocusto_nome   VARCHAR(60)
);
CREATE TABLE IF NOT EXISTS tb_ccustog (
  tb_ccustog_nome       VARCHAR(40) NOT NULL,
  tb_centrocusto_codigo INT NOT NULL,
  PRIMARY KEY (tb_ccustog_nome, tb_centrocusto_codigo)
);
CREATE TABLE IF NOT EXISTS tb_usuarioccusto (
  tb_usuario_usuario VARCHAR(40) NOT NULL,
  tb_ccustog_nome    VARCHAR(40) NOT NULL,
  PRIMARY KEY (tb_usuario_usuario, tb_ccustog_nome)
);
CREATE TABLE IF NOT EXISTS tb_funcionario (
  tb_funcionario_codigo     INT NOT NULL PRIMARY KEY,
  tb_funcionario_nome       VARCHAR(60),
  tb_empresa_codigo         INT,
  tb_centrocusto_codigo     INT,
  tb_funcionario_interface2 VARCHAR(30),
  tb_funcionario_rg         VARCHAR(20),
  tb_funcionario_cpf        VARCHAR(14),
  tb_funcionario_pis        VARCHAR(14),
  tb_funcionario_ativo      CHAR(1) DEFAULT '1',
  tb_funcionario_situacao   CHAR(1) DEFAULT '0',
  tb_funcionario_dtadmissao DATE,
  tb_funcionario_dtrecisao  DATE,
  tb_ccustog_nome           VARCHAR(40),
  tb_parametro_nome         VARCHAR(40),
  tb_horario                INT
);
CREATE TABLE IF NOT EXISTS tb_confrelogio (
  tb_confrelogio_codigo        INT NOT NULL PRIMARY KEY,
  tb_confrelogio_nome          VARCHAR(40),
  tb_confrelogio_tipo_controle VARCHAR(20),
  tb_confrelogio_nro_relogio   VARCHAR(20),
  -- "|"-separated: IP|login|password|...|port
  tb_confrelogio_config        VARCHAR(255),
  tb_empresa_codigo            INT,
  tb_confrelogio_captardados   CHAR(1) DEFAULT '1'
);
