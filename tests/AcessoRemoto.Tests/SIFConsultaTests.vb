''' <summary>SIFConsulta as a caller opens it: the kind in g_tela_consulta, shown as a dialog.</summary>
Public Class SIFConsultaTests
    Implements IDisposable
    Private Const Comando As String = "proc_midalix|x|x|x|adm|x"
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own folder and the
    ''' constructor's rows are written again.
    ''' </summary>
    Private ReadOnly janela As New Janela()

    Public Sub New()
        ' Replace into lets reruns pass on existing keys; both names contain TESTE, but only one
        ' starts with it, which the filter tests rely on.
        Janela.Banco("replace into tb_funcionario (tb_funcionario_codigo, tb_funcionario_nome, tb_empresa_codigo, tb_centrocusto_codigo, tb_funcionario_rg, tb_funcionario_ativo) values (9001, 'ANA TESTE', 1, 10, 'RG9001', '1'), (9002, 'TESTE BRUNO', 1, 10, 'RG9002', '1')")
        Janela.Banco("replace into tb_confrelogio values (901, 'Entrada', 'iDFace', '7', '127.0.0.1|admin|admin||80', 1, '1')")
        ' Clears options saved by earlier runs so each test opens with the defaults.
        Janela.Banco("delete from tb_parametro where tb_ccustog_nome = '_parm_consulta' and tb_parametro_nome = 'adm'")
    End Sub

    <Fact>
    Public Sub ColetorListaCabecalhoLinhasEQuantidade()
        ' "consulta:" opens SIFConsulta for that kind, "mostra:" prints a control and
        ' "clique:cmd_sair" closes it.
        Dim saida = janela.Rodar(Comando, "consulta:coletor", "mostra:SIFConsulta", "mostra:List1", "mostra:lab_selecionados", "clique:cmd_sair")
        Assert.Contains("SELECIONAR - COLETOR", saida)
        ' Row 0 is the header; the collector's fields follow as tab-separated columns.
        Assert.Matches("List1\[0\]: ID Relógio\s+\tModelo", saida)
        Assert.Matches("List1\[\d+\]: 901\s+\tEntrada\s+\tiDFace\s+\t\s*7\s*\t\s*127.0.0.1\s*\t\s*80", saida)
        Assert.Contains("Qtd. Linhas selecionadas: ", saida)
    End Sub

    <Fact>
    Public Sub IniciaComEContemFiltramDiferenteEOrdenaPorNome()
        Dim saida = janela.Rodar(Comando, "consulta:funcionario", "valor:txt_pesquisa=TESTE", "clique:opt_com0", "clique:cmd_pesquisar", "mostra:List1",
                                 "clique:opt_com1", "clique:opt_func1", "mostra:List1", "clique:cmd_sair")
        ' Part 0 is the text before the first print, part 1 the list after opt_com0, part 2 the
        ' list after opt_com1 and opt_func1.
        Dim partes = saida.Split({"List1: "}, StringSplitOptions.None)
        Assert.DoesNotContain("ANA TESTE", partes(1))
        Assert.Contains("TESTE BRUNO", partes(1))
        ' Index above 0 also proves ANA TESTE is present, since a missing name gives -1.
        Assert.True(partes(2).IndexOf("ANA TESTE") < partes(2).IndexOf("TESTE BRUNO") AndAlso partes(2).IndexOf("ANA TESTE") > 0)
    End Sub

    <Fact>
    Public Sub EscolherDevolveALinhaESairNada()
        ' Enter on List1 chooses the found row; the second opening closes with cmd_sair and
        ' returns nothing.
        Dim saida = janela.Rodar(Comando, "consulta:funcionario", "valor:txt_pesquisa=ANA TESTE", "clique:cmd_pesquisar", "tecla:List1=Enter",
                                 "consulta:funcionario", "clique:cmd_sair")
        Assert.Matches("xx: 9001\s+\tANA TESTE", saida)
        ' Line ends are unified so the empty returned value can be matched as "xx: " at a line
        ' end.
        Assert.Contains("xx: " & vbLf, saida.Replace(vbCrLf, vbLf))
    End Sub

    <Fact>
    Public Sub OpcoesSalvasAoFecharVoltamAoAbrir()
        ' The second opening shows the options saved when the first one closed.
        Dim saida = janela.Rodar(Comando, "consulta:funcionario", "clique:opt_com1", "clique:opt_func1", "clique:cmd_sair",
                                 "consulta:funcionario", "mostra:opt_com1", "mostra:opt_func1", "mostra:opt_com0", "clique:cmd_sair")
        Assert.Contains("opt_com1.Checked: True", saida)
        Assert.Contains("opt_func1.Checked: True", saida)
        Assert.Contains("opt_com0.Checked: False", saida)
    End Sub

    <Fact>
    Public Sub FotoDoFuncionarioDestacado()
        ' Only 9002 gets a photo, named sisfoto_ plus the code, so moving between the two rows
        ' shows the image once and the missing-photo label once.
        File.Copy(Path.Combine(Janela.Programa, "foto.jpg"), Path.Combine(janela.Pasta, "Foto", "sisfoto_9002.jpg"))
        Dim saida = janela.Rodar(Comando, "consulta:funcionario", "valor:txt_pesquisa=TESTE", "clique:opt_com1", "clique:opt_func0", "clique:cmd_pesquisar",
                                 "tecla:List1=Down", "mostra:Picture1", "tecla:List1=Up", "mostra:Picture1", "mostra:lab_sem_foto", "clique:cmd_sair")
        Assert.Contains("Picture1.Image: True", saida)
        Assert.Contains("Picture1.Image: False", saida)
        Assert.Contains("lab_sem_foto: Não Encontrada a Foto", saida)
    End Sub

    <Fact>
    Public Sub TodosOsFuncionariosGrupoEAcessoListamEMostramAFoto()
        File.Copy(Path.Combine(Janela.Programa, "foto.jpg"), Path.Combine(janela.Pasta, "Foto", "sisfoto_9001.jpg"))
        ' Three kinds run in one process, each closed with cmd_sair before the next opens.
        Dim saida = janela.Rodar(Comando, "consulta:funcionarioTODOS", "valor:txt_pesquisa=ANA TESTE", "clique:cmd_pesquisar", "mostra:List1", "clique:cmd_sair",
                                 "consulta:Grupo C.Custo", "valor:txt_pesquisa=Escritório", "clique:cmd_pesquisar", "mostra:List1", "clique:cmd_sair",
                                 "consulta:funcionarioacesso", "valor:txt_pesquisa=ANA TESTE", "clique:cmd_pesquisar", "tecla:List1=Down", "mostra:Picture1", "clique:cmd_sair")
        Assert.Matches("List1\[\d+\]: 9001\s+\tANA TESTE\s+\tRG9001", saida)
        Assert.Matches("List1\[\d+\]: Escritório", saida)
        Assert.Contains("Picture1.Image: True", saida)
    End Sub

    <Fact>
    Public Sub GerarRelacaoEscreveAsLinhasEAbreONavegador()
        ' Points the company browser at the recording script; ticking chk_gerar_arquivo makes the
        ' program write sifconsulta.txt and pass its path to the browser when it closes.
        Dim registro = janela.Navegador()
        Dim saida = janela.Rodar(Comando, "consulta:coletor", "clique:chk_gerar_arquivo", "clique:cmd_sair")
        ' Trim removes the line end that echo adds to the logged path.
        Dim arquivo = Janela.Esperar(registro).Trim()
        Assert.EndsWith("sifconsulta.txt", arquivo)
        Assert.Contains("Entrada", File.ReadAllText(arquivo))
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Restores the browser and removes this test's rows after every test.
        janela.Dispose()
        Janela.Banco("delete from tb_funcionario where tb_funcionario_codigo in (9001, 9002)")
        Janela.Banco("delete from tb_confrelogio where tb_confrelogio_codigo = 901")
    End Sub
End Class
