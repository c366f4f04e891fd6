''' <summary>FEnviarAquivo's five jobs, through the window as a proc_midalix command shows it.</summary>
Public Class FEnviarAquivoTests
    Implements IDisposable
    ''' <summary>
    ''' Pipe-separated fields. The tests show that the fifth field ("adm") comes back as the user
    ''' name in message boxes, and that in the mdb tests the second, third and fourth fields carry
    ''' "mdb", the database path and the zip name; "x" fills the others here.
    ''' </summary>
    Private Const Comando As String = "proc_midalix|x|x|x|adm|x"
    Private ReadOnly janela As New Janela()
    ''' <summary>
    ''' The list file the program reads the uploads from, kept in the Boleto Internet folder under
    ''' janela.Pasta; Listar writes it and LimparEsvaziaAListaAquiENoSite expects it emptied.
    ''' </summary>
    Private ReadOnly lista As String = Path.Combine(janela.Pasta, "Boleto Internet", "proc_midalix.txt")
    ''' <summary>
    ''' Eight hex digits of a new Guid make the uploaded file names unique to this test instance, so
    ''' a file found under Janela.Ftp comes from this test and not from another one.
    ''' </summary>
    Private ReadOnly sufixo As String = Guid.NewGuid().ToString("N").Substring(0, 8)

    ''' <summary>
    ''' Each named file gets its own name as its content. The list gets a leading line outside the
    ''' exec format, then one line per file, numbered from 000; two names give exec_arquivo_000 and
    ''' exec_arquivo_001.
    ''' </summary>
    Private Sub Listar(ParamArray nomes() As String)
        Dim linhas = ""
        For i = 0 To nomes.Length - 1
            File.WriteAllText(Path.Combine(janela.Pasta, "Boleto Internet", nomes(i)), nomes(i))
            ' For i = 1 and the name "b1234abcd.pdf" this adds "[exec_arquivo_001]|#" followed by
            ' janela.Pasta and "\Boleto Internet\b1234abcd.pdf", then CRLF.
            linhas &= "[exec_arquivo_00" & i & "]|#" & janela.Pasta & "\Boleto Internet\" & nomes(i) & vbCrLf
        Next
        ' The test below expects lab_qtd to be 2 for two files, so this leading "outra linha" must
        ' not be counted as an upload.
        File.WriteAllText(lista, "outra linha" & vbCrLf & linhas)
    End Sub

    <Fact>
    Public Sub EnviarArquivosSobeOsListadosContaEPerguntaPelosEmails()
        Listar("a" & sufixo & ".pdf", "b" & sufixo & ".pdf")
        ' The resposta is not run as a step of its own. It answers the first message box that
        ' asks, here the e-mail question after the first click. The second click then reports that
        ' the button is disabled.
        Dim saida = janela.Rodar(Comando, "clique:cmd_enviar_arquivos", "resposta:Yes", "mostra:lab_qtd", "clique:cmd_enviar_arquivos")
        Assert.Contains("MSG: adm, Deseja enviar os e-mail para os Clientes Agora ?", saida)
        Assert.Contains("lab_qtd: 2", saida)
        Assert.Contains("DESABILITADO: cmd_enviar_arquivos", saida)
        ' The content equals the name because Listar wrote it that way, which shows that the
        ' listed file itself reached web/rec.
        Assert.Equal("a" & sufixo & ".pdf", File.ReadAllText(Path.Combine(Janela.Ftp, "web", "rec", "a" & sufixo & ".pdf")))
        Assert.True(File.Exists(Path.Combine(Janela.Ftp, "web", "rec", "b" & sufixo & ".pdf")))
    End Sub

    <Fact>
    Public Sub SemArquivoDeListaMostraOErroDoPrograma()
        Dim saida = janela.Rodar(Comando, "clique:cmd_enviar_arquivos")
        Assert.Contains("Erro ao enviar o Arquivo", saida)
        ' Conduz writes FIM both when the steps run out and after Module1.Main returns, so its
        ' absence shows that the run ended some other way after the error.
        Assert.DoesNotContain("FIM", saida)
    End Sub

    <Fact>
    Public Sub EnviarEmailAbreONavegadorNaPaginaDeEnvio()
        Dim registro = janela.Navegador()
        Listar("c" & sufixo & ".pdf")
        Dim saida = janela.Rodar(Comando, "clique:cmd_enviar_email", "clique:cmd_enviar_arquivos", "resposta:Yes", "clique:cmd_enviar_email")
        Assert.Contains("DESABILITADO: cmd_enviar_email", saida)
        Assert.Equal("https://www.midalix.example/rec/SISNFe_proc.asp", Janela.Esperar(registro).Trim())
    End Sub

    <Fact>
    Public Sub LimparEsvaziaAListaAquiENoSite()
        Listar("d" & sufixo & ".pdf")
        ' The site copy starts with text in it, so an empty file afterwards shows that the job
        ' emptied it, not merely that it was there.
        File.WriteAllText(Path.Combine(Janela.Ftp, "web", "rec", "proc_midalix.txt"), "antiga")
        Dim saida = janela.Rodar(Comando, "clique:cmd_limpar_arquivo")
        Assert.Contains("Foi Limpo: Na maquina local e no Site", saida)
        Assert.Equal("", File.ReadAllText(lista).Trim())
        Assert.Equal("", File.ReadAllText(Path.Combine(Janela.Ftp, "web", "rec", "proc_midalix.txt")).Trim())
    End Sub

    <Fact>
    Public Sub EnviarAgoraZipaSobeOBancoEVoltaAoSisfor()
        ' The fake database holds plain text; the assertion below expects it inside the zip under
        ' the entry name sisfor.mdb, although it was written here as banco.mdb.
        Dim banco = Path.Combine(janela.Pasta, "banco.mdb")
        File.WriteAllText(banco, "banco " & sufixo)
        File.Delete(Path.Combine(Janela.Programa, "SISFOR.log"))
        Dim saida = janela.Rodar("proc_midalix|mdb|" & banco & "|" & sufixo & ".zip|adm|x", "mostra:lab_endereco", "clique:cmd_enviar_mdb")
        Assert.Contains("lab_endereco: Endereço do Arquivo: " & banco, saida)
        Assert.Contains("MSG: Arquivo Enviado", saida)
        Using zip = ZipFile.OpenRead(Path.Combine(Janela.Ftp, "web", "work", sufixo & ".zip"))
            Using leitor As New StreamReader(zip.GetEntry("sisfor.mdb").Open())
                Assert.Equal("banco " & sufixo, leitor.ReadToEnd())
            End Using
        End Using
        Assert.NotEqual("", Janela.Esperar(Path.Combine(Janela.Programa, "SISFOR.log")))
    End Sub

    <Fact>
    Public Sub EnviarAgoraSemOArquivoDoBancoMostraOErroENaoSobeNada()
        ' The path points at a file that does not exist, so the copy fails before anything can be
        ' zipped or uploaded.
        Dim saida = janela.Rodar("proc_midalix|mdb|" & janela.Pasta & "/falta.mdb|" & sufixo & ".zip|adm|x", "clique:cmd_enviar_mdb")
        Assert.Contains("MSG: Erro ao Copiar o Arquivo", saida)
        Assert.False(File.Exists(Path.Combine(Janela.Ftp, "web", "work", sufixo & ".zip")))
    End Sub

    <Fact>
    Public Sub VoltarParaSisforRelancaOSisforComOComando()
        File.Delete(Path.Combine(Janela.Programa, "SISFOR.log"))
        janela.Rodar(Comando, "clique:Button1")
        Assert.Equal(Comando, Janela.Esperar(Path.Combine(Janela.Programa, "SISFOR.log")).Trim())
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the window is disposed; files left in the FTP folders carry this instance's sufixo.
        janela.Dispose()
    End Sub
End Class
