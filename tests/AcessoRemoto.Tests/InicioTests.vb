''' <summary>
''' Each test starts AcessoRemoto in a separate process through Janela.Rodar with a pipe-separated
''' command and a list of steps, where "mostra:" asks for a form's caption and "global:" for a
''' variable's value, then checks the text the process printed. The first test points the company
''' browser at the recording script before the run, and Dispose at the end of Using puts the old
''' value back. The third test breaks the database setting so startup fails.
''' </summary>
Public Class InicioTests
    <Fact>
    Public Sub ProcMidalixAbreBancoLeEmpresaEMostraJanela()
        Dim saida As String
        Using janela As New Janela()
            janela.Navegador()
            saida = janela.Rodar("proc_midalix|x|x|x|adm|x", "mostra:FEnviarAquivo", "global:g_abriu_db", "global:g_navegador", "global:g_ccustog_usuario")
            Assert.Contains("g_navegador: " & Path.Combine(janela.Pasta, "navegador.sh"), saida)
        End Using
        Assert.Contains("FEnviarAquivo: Enviar Arquivos para Internet", saida)
        Assert.Contains("g_abriu_db: sim", saida)
        Assert.Contains("g_ccustog_usuario: 'Escritório'", saida)
    End Sub

    <Fact>
    Public Sub RelogioRep3LeOIniDeBinEMostraJanela()
        Dim saida = New Janela().Rodar("relogio_rep3|x|x|x|adm|x", "mostra:FRelogio", "global:g_nome_ini", "global:g_abriu_db")
        Assert.Contains("FRelogio: Comunicação com os Coletores", saida)
        Assert.Matches("g_nome_ini: .*\\bin\\sisfor.ini", saida)
        Assert.Contains("g_abriu_db: sim", saida)
    End Sub

    <Fact>
    Public Sub BancoQueNaoAbreMostraAMensagemDoProgramaESai()
        Dim janela As New Janela()
        ' Overwrites the copied multsis.ini with an access database path, which the program then
        ' fails to open.
        File.WriteAllText(Path.Combine(janela.Pasta, "multsis.ini"), "access" & vbLf & ".\sisfor.mdb" & vbLf)
        Dim saida = janela.Rodar("proc_midalix|x|x|x|adm|x", "mostra:FEnviarAquivo")
        Assert.Contains("MSG: Usuário do SISFOR , não foi possível abrir o banco de dados", saida)
        Assert.Contains("Provider cannot be found", saida)
        Assert.DoesNotContain("FEnviarAquivo:", saida)
    End Sub
End Class
