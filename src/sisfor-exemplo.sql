-- Sample rows for a first try: one company, one cost centre and group for the user adm, two
-- employees and a Control iD clock on this machine. Loaded by run.sh with the schema.
INSERT IGNORE INTO tb_empresa VALUES (1, 'Empresa Exemplo', '/usr/bin/xdg-open', '', '', '1');
INSERT IGNORE INTO tb_centrocusto VALUES (10, 'Administração');
INSERT IGNORE INTO tb_ccustog VALUES ('Escritório', 10);
INSERT IGNORE INTO tb_usuarioccusto VALUES ('adm', 'Escritório');
INSERT IGNORE INTO tb_funcionario (tb_funcionario_codigo, tb_funcionario_nome, tb_empresa_codigo, tb_centrocusto_codigo, tb_funcionario_rg, tb_funcionario_cpf, tb_funcionario_pis, tb_ccustog_nome)
  VALUES (1, 'MARIA SOUZA', 1, 10, '1234567', '11122233344', '12345678901', 'Escritório'),
         (2, 'JOSE SILVA', 1, 10, '7654321', '55566677788', '10987654321', 'Escritório');
INSERT IGNORE INTO tb_confrelogio VALUES (1, 'Portaria', 'iDFace', '1', '127.0.0.1|admin|admin||80', 1, '1');
