''' <summary>FRelogio's clock jobs, through the window as a relogio_rep command shows it, with the stand-in clock.</summary>
Public Class FRelogioTests
    Implements IDisposable
    ''' <summary>
    ''' Same layout as FEnviarAquivo's command: the fifth field, "adm", is the user that the message
    ''' boxes below address.
    ''' </summary>
    Private Const Comando As String = "relogio_rep|x|x|x|adm|x"
    ''' <summary>
    ''' A Conduz step that sets the function combo by its visible text to the job that reads the
    ''' employees stored on the clock.
    ''' </summary>
    Private Const Ler As String = "valor:cbo_funcao_coletor=Ler dados dos Funcionários que estão no Coletor"
    Private ReadOnly janela As New Janela()

    ''' <summary>
    ''' The seeds use replace into, so rows left by an earlier run with the same keys are
    ''' overwritten, not duplicated.
    ''' </summary>
    Public Sub New()
        Janela.Banco("replace into tb_confrelogio values (902, 'Teste', 'iDFace', '9', '127.0.0.1|admin|admin||80', 1, '1')")
        ' Clears any value that user adm has stored under _parm_consulta, so it cannot carry into
        ' the consultation windows these tests open.
        Janela.Banco("delete from tb_parametro where tb_ccustog_nome = '_parm_consulta' and tb_parametro_nome = 'adm'")
        ' The CPFs 1, 2 and 3 run in the opposite order to the names (BEATRIZ, BETO, CARLOS), so
        ' sorting by name gives 3,2,1 and sorting by CPF gives 1,2,3.
        Janela.Banco("replace into tb_funcionario (tb_funcionario_codigo, tb_funcionario_nome, tb_empresa_codigo, tb_centrocusto_codigo, tb_funcionario_cpf, tb_funcionario_pis, tb_funcionario_ativo) values " &
                     "(9101, 'CARLOS TESTE', 1, 10, '1', 'P1', '1'), (9102, 'BETO TESTE', 1, 10, '2', 'P2', '1'), (9103, 'BEATRIZ TESTE', 1, 10, '3', 'P3', '1')")
    End Sub

    ''' <summary>Steps that pick clock 902 and type an employee's code and CPF.</summary>
    Private Shared Function Funcionario(codigo As String, cpf As String) As String()
        Return {"valor:txt_tb_funcionario_codigo=" & codigo, "valor:txt_tb_funcionario_cpf=" & cpf}
    End Function

    ''' <summary>
    ''' Every step list is prefixed with the step that types 902 into txt_coletor, so tests that use
    ''' this helper work on the seeded clock.
    ''' </summary>
    Private Function Rodar(ParamArray passos() As String) As String
        Return janela.Rodar(Comando, {"valor:txt_coletor=902"}.Concat(passos).ToArray())
    End Function

    <Fact>
    Public Sub BotoesSEscolhemColetorEFuncionario()
        ' The first consultation is left with cmd_sair, so txt_coletor stays empty (checked at the
        ' second assertion). The second picks its row with Down, Down, Enter. The employee
        ' consultation searches "BETO TESTE" and takes the row with Enter.
        Dim saida = janela.Rodar(Comando, "clique:cmd_con_coletor", "mostra:SIFConsulta", "valor:txt_pesquisa=x", "clique:cmd_sair", "mostra:txt_coletor",
                                 "clique:cmd_con_coletor", "tecla:List1=Down", "tecla:List1=Down", "tecla:List1=Enter",
                                 "clique:cmd_con_funcionario", "clique:opt_com1", "valor:txt_pesquisa=BETO TESTE", "clique:cmd_pesquisar", "tecla:List1=Enter",
                                 "mostra:txt_coletor", "mostra:txt_coletor_nome", "mostra:txt_tb_funcionario_codigo", "mostra:txt_tb_funcionario_nome",
                                 "mostra:txt_tb_funcionario_cpf", "mostra:txt_tb_funcionario_pis")
        Assert.Contains("SIFConsulta:  SISFOR - SELECIONAR - COLETOR", saida)
        ' Console.WriteLine ends lines with Environment.NewLine, so CRLF is folded to LF before
        ' checking that txt_coletor printed as empty.
        Assert.Contains("txt_coletor: " & vbLf, saida.Replace(vbCrLf, vbLf))
        Assert.Contains("txt_coletor: 902", saida)
        Assert.Contains("txt_coletor_nome: Teste", saida)
        Assert.Contains("txt_tb_funcionario_codigo: 9102", saida)
        Assert.Contains("txt_tb_funcionario_nome: BETO TESTE", saida)
        Assert.Contains("txt_tb_funcionario_cpf: 2", saida)
        Assert.Contains("txt_tb_funcionario_pis: P2", saida)
    End Sub

    <Fact>
    Public Sub GravaFuncionariosLeOsDoColetorEOrdenaPorNomeEPorCpf()
        Dim passos As New List(Of String)
        For Each f In {({"9101", "1"}), ({"9102", "2"}), ({"9103", "3"})}
            passos.AddRange(Funcionario(f(0), f(1)))
            passos.Add("clique:cmd_salvar")
        Next
        ' After the loop the fields still hold 9103 and CPF 3, so this extra click saves the same
        ' employee again and produces the "já está Gravado" message asserted below.
        passos.Add("clique:cmd_salvar")
        passos.AddRange({Ler, "clique:cmd_salvar", "mostra:list_dado_usuario", "clique:chk_ordena_por_nome", "mostra:list_dado_usuario",
                         "clique:chk_ordena_por_cpf", "mostra:list_dado_usuario", "mostra:List1", "mostra:Label1"})
        Dim saida = Rodar(passos.ToArray())
        Assert.Contains("Label1: Status da Conexão: Conexão realizada com sucesso", saida)
        Assert.Contains("List1[1]: Funcionário Gravado no Coletor...OK", saida)
        Assert.Contains("MSG: adm! Atenção! ERRO: Funcionário já está Gravado no Coletor.", saida)
        ' Each "mostra:list_dado_usuario" writes a line with that prefix and then its item lines,
        ' so listas(1), listas(2) and listas(3) hold the list before sorting, after sorting by
        ' name and after sorting by CPF.
        Dim listas = saida.Split({"list_dado_usuario: "}, StringSplitOptions.None)
        ' Takes the text after the first ":" of each item line and keeps its first tab field;
        ' "list_dado_usuario[0]: 3", then a tab and "BEATRIZ TESTE", yields "3".
        Dim ordem = Function(i As Integer) String.Join(",", listas(i).Split(ChrW(10)).Where(Function(l) l.StartsWith("list_dado_usuario[")).Select(Function(l) l.Split(":"c)(1).Split(ChrW(9))(0).Trim()))
        Assert.Equal("1,2,3", ordem(1))
        Assert.Equal("3,2,1", ordem(2))
        Assert.Equal("1,2,3", ordem(3))
        Assert.Matches("list_dado_usuario\[0\]: 3\t\s+BEATRIZ TESTE\t\s+9103", listas(2))
    End Sub

    <Fact>
    Public Sub GravaFotoNoColetorLeDeVoltaRemoveAFotoEOFuncionario()
        File.Copy(Path.Combine(Janela.Programa, "foto.jpg"), Path.Combine(janela.Pasta, "Foto", "sisfoto_9101.jpg"))
        Dim saida = Rodar(Funcionario("9101", "1").Concat({"clique:cmd_salvar", "clique:cmd_foto_pasta_foto", "clique:cmd_grava_coletor", "clique:cmd_grava_coletor",
                          "clique:cmd_ler_do_coletor", "mostra:PictureBox1", "clique:cmd_remover_foto_coletor", "resposta:Yes", "clique:cmd_ler_do_coletor",
                          "clique:cmd_remover_funcionario_coletor", "resposta:Yes", "clique:cmd_remover_funcionario_coletor", "resposta:Yes", "mostra:List1"}).ToArray())
        ' List1 gets one line per action in click order; the photo actions fill indexes 2 to 8:
        ' record, record again, read, remove photo, read again, remove employee, remove employee
        ' again.
        Assert.Contains("List1[2]: Foto foi Gravada no Coletor...OK", saida)
        Assert.Contains("List1[3]: Atenção! Já existe Foto para esse Funcionário no Coletor.", saida)
        Assert.Contains("List1[4]: Foto Lida do Coletor...OK", saida)
        Assert.Contains("PictureBox1.Image: True", saida)
        Assert.Contains("List1[5]: Foto Removida do Coletor...OK", saida)
        Assert.Contains("List1[6]: Atenção! O Nro. de CPF nao tem foto no Coletor.", saida)
        Assert.Contains("List1[7]: Funcionário Removido do Coletor...OK", saida)
        Assert.Contains("List1[8]: Atenção! Não encontrado Funcionário a ser Removido do Coletor.", saida)
    End Sub

    <Fact>
    Public Sub CopiaFotosDaPastaParaOColetorEDoColetorParaAPasta()
        ' The photo is named by the sisfoto_<code>.jpg pattern that frmcamera also writes, here
        ' for employee 9102.
        Dim foto = Path.Combine(janela.Pasta, "Foto", "sisfoto_9102.jpg")
        File.Copy(Path.Combine(Janela.Programa, "foto.jpg"), foto)
        Dim saida = Rodar(Funcionario("9102", "2").Concat({"clique:cmd_salvar", "valor:cbo_funcao_coletor=Foto da Pasta Foto para Coletor", "clique:cmd_ini_processar",
                          "mostra:lab_gravadas", "valor:cbo_funcao_coletor=Foto do Coletor para Pasta Foto", "clique:cmd_ini_processar", "mostra:lab_gravadas", "mostra:List1"}).ToArray())
        Assert.Contains("lab_gravadas: Qtde Gravadas: 1", saida)
        Assert.Matches("Foto da Pasta Foto para Coletor: \d+ lidas, 1 gravadas", saida)
        Assert.Matches("Foto do Coletor para Pasta Foto: \d+ lidas, 1 gravadas", saida)
        ' The second job writes the clock's photo back over the same file, so a write time under a
        ' minute old shows that the file was rewritten, not left as copied.
        Assert.True(File.GetLastWriteTime(foto) > DateTime.Now.AddMinutes(-1))
    End Sub

    <Fact>
    Public Sub VerSeFuncionarioEFotoEstaoNoColetorEGravaOsMarcados()
        File.Copy(Path.Combine(Janela.Programa, "foto.jpg"), Path.Combine(janela.Pasta, "Foto", "sisfoto_9103.jpg"))
        Dim saida = Rodar(Funcionario("9103", "3").Concat({"clique:cmd_salvar", "valor:cbo_funcao_coletor=Gravar Grupo de Funcionários no Coletor",
                          "valor:cbo_tb_usuarioccusto=Escritório", "clique:cmd_esta_no_coletor", "mostra:list_gravar_grupo",
                          "marca:list_gravar_grupo=CARLOS TESTE", "marca:list_gravar_grupo=BETO TESTE", "marca:list_gravar_grupo=BEATRIZ TESTE",
                          "clique:cmd_salvar", "mostra:list_gravar_grupo", "mostra:List1"}).ToArray())
        Dim listas = saida.Split({"list_gravar_grupo: "}, StringSplitOptions.None)
        ' listas(1) is the list before saving, where only 9103 (saved earlier by cmd_salvar) has
        ' Sim right after 902. In listas(2), after saving the three checked rows, 9101 and 9102
        ' also show Sim, while 9103 fails as already recorded, which leaves a count of 2.
        Assert.Contains(": 902" & vbTab & "Sim" & vbTab & "Não" & vbTab & "Sim" & vbTab & "9103" & vbTab & "BEATRIZ TESTE", listas(1))
        Assert.Contains(": 902" & vbTab & "Não" & vbTab & "Não" & vbTab & "Não" & vbTab & "9101" & vbTab & "CARLOS TESTE", listas(1))
        Assert.Contains(": 902" & vbTab & "Sim" & vbTab & "Não" & vbTab & "Não" & vbTab & "9101" & vbTab & "CARLOS TESTE", listas(2))
        Assert.Contains(": 902" & vbTab & "Sim" & vbTab & "Não" & vbTab & "Não" & vbTab & "9102" & vbTab & "BETO TESTE", listas(2))
        Assert.Contains(": Atenção! ERRO: Funcionário já está Gravado no Coletor.", listas(2))
        Assert.Contains(": Funcionários Gravados no Coletor: 2", listas(2))
    End Sub

    <Fact>
    Public Sub ReceberConfiguracoesMostraDataEHoraDoColetor()
        Dim saida = Rodar("valor:cbo_funcao_coletor=Configuração dos Relógios", "clique:cmd_recebe_configuracoes", "mostra:cmd_envia_data_hora")
        Assert.Matches("cmd_envia_data_hora: " & DateTime.Now.ToString("dd/MM/yyyy") & " \d\d:\d\d:\d\d", saida)
    End Sub

    <Fact>
    Public Sub RelatorioDoSuporteChegaAoServidorDeEmail()
        ' The messages are read from the "new" folder of the mail directory, taken from MAIL_DIR
        ' or otherwise from /tmp/acessoremoto-mail. The count is taken before the run so that
        ' exactly one new message can be required.
        Dim caixa = Path.Combine(If(Environment.GetEnvironmentVariable("MAIL_DIR"), "/tmp/acessoremoto-mail"), "new")
        Dim antes = If(Directory.Exists(caixa), Directory.GetFiles(caixa).Length, 0)
        Dim saida = Rodar("clique:cmd_recebe_configuracoes", "clique:cmd_envia_reper")
        Assert.Contains("MSG: adm! Relatório enviado para o Suporte: suporte@midalix.example", saida)
        ' The newest file by write time is taken as the report just sent.
        Dim mensagem = File.ReadAllText(Directory.GetFiles(caixa).OrderBy(Function(f) File.GetLastWriteTime(f)).Last())
        Assert.Equal(antes + 1, Directory.GetFiles(caixa).Length)
        ' The subject is UTF-8 text in the MIME Q encoding, where the accented ó of Relatório
        ' appears as =C3=B3 and each space as =20.
        Assert.Contains("Subject: =?utf-8?Q?Relat=C3=B3rio=20dos=20Coletores", mensagem)
    End Sub

    <Fact>
    Public Sub TirarUmaFotoGravaNaPastaFoto()
        ' frmcamera saves the captured frame under the code typed here, so code 9103 must produce
        ' Foto\sisfoto_9103.jpg; "mostra:frmcamera" prints the camera window's title.
        Dim saida = Rodar("valor:txt_tb_funcionario_codigo=9103", "clique:cmd_tirar_foto", "mostra:frmcamera", "clique:cmd_capturar")
        Assert.Contains("frmcamera: Tirar uma Foto", saida)
        Assert.True(File.Exists(Path.Combine(janela.Pasta, "Foto", "sisfoto_9103.jpg")))
    End Sub

    <Fact>
    Public Sub ErrosSemFuncionarioSemSessaoEListaVazia()
        ' This test calls janela.Rodar directly, without the txt_coletor step, so no clock is
        ' chosen and no session is opened before the record and read clicks.
        Dim saida = janela.Rodar(Comando, "clique:cmd_grava_coletor", "clique:cmd_salvar", Ler, "clique:cmd_salvar", "clique:chk_ordena_por_nome")
        Assert.Contains("MSG: adm! Atenção! Selecione um Funcionário", saida)
        Assert.Contains("MSG: adm! Atenção! Erro:105 - Não existe Sessão logada com o Coletor", saida)
        Assert.Contains("MSG: adm! Atenção! Erro:106 - Não existe Dados", saida)
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Removes the seeded employees and clock 902; the tb_parametro row deleted in New is not
        ' put back.
        Janela.Banco("delete from tb_funcionario where tb_funcionario_codigo in (9101, 9102, 9103)")
        Janela.Banco("delete from tb_confrelogio where tb_confrelogio_codigo = 902")
    End Sub
End Class
