''' <summary>The Module1 rules that the jobs rest on, run in this process on the sisfor database.</summary>
Public Class Module1Tests
    ''' <summary>
    ''' Runs once before the first test of the class, setting g_base before parametro_de_abertura so
    ''' that call already sees the MySQL setting.
    ''' </summary>
    Shared Sub New()
        g_base = "mysql"
        parametro_de_abertura()
    End Sub

    <Fact>
    Public Sub PieceContaCamposAPartirDeUm()
        ' Fields count from 1, a field past the last one gives "", and the separator may be
        ' several characters, such as vbCrLf.
        Assert.Equal("b", piece("a|b|c", 2, "|"))
        Assert.Equal("c", piece("a|b|c", 3, "|"))
        Assert.Equal("", piece("a|b|c", 4, "|"))
        Assert.Equal("abc", piece("abc", 1, "|"))
        Assert.Equal("", piece("abc", 2, "|"))
        Assert.Equal("x", piece("a" & vbCrLf & "x", 2, vbCrLf))
    End Sub

    <Fact>
    Public Sub FgRecStrgUnificaSeparadoresEFormata()
        Assert.Equal("15/12/2026", Fg_rec_strg("2026-12-15", "dd/MM/yyyy"))
        ' Dots and dashes are read like slashes, and single-digit parts are padded: "5.3.2026"
        ' gives "05/03/2026".
        Assert.Equal("05/03/2026", Fg_rec_strg("5.3.2026", "dd/MM/yyyy"))
        Assert.Equal("21:05:07", Fg_rec_strg("15/12/2026 21:05:07", "HH:mm:ss"))
        Assert.Equal("", Fg_rec_strg(DBNull.Value, "dd/MM/yyyy"))
        Assert.Equal("dez", Fg_rec_strg("15/12/2026 21:05:07", "mmm"))
        Assert.Equal("2612", Fg_rec_strg("15/12/2026 21:05:07", "yymm"))
        ' In this pattern "mm" is the month, slashes and colons are dropped and the space becomes
        ' "_".
        Assert.Equal("20261215_210507", Fg_rec_strg("15/12/2026 21:05:07", "yyyy/mm/dd HH:mm:ss"))
    End Sub

    <Fact>
    Public Sub CriticaDeHoraRecusaLetrasETextoCurto()
        ' Three digits become hour and minutes padded to "09:30"; on failure the result is "" and
        ' g_erro is set, capitalised differently by the two functions.
        Assert.Equal("09:30", f_critica_hora("930"))
        Assert.Equal("", f_critica_hora("ab:cd"))
        Assert.Equal("Digite a hora corretamente", g_erro)
        Assert.Equal("", f_critica_hora_seg("12:3"))
        Assert.Equal("", f_critica_hora_seg("ab:cd:ef"))
        Assert.Equal("digite a hora corretamente", g_erro)
        Assert.Equal("21:05:07", f_critica_hora_seg("21:05:07"))
    End Sub

    <Fact>
    Public Sub DatasParaMysql()
        Assert.Equal("'2026-03-05'", f_dtgra("05/03/2026"))
        Assert.Equal("'2026-03-05 21:05:07'", f_dtgra("05/03/2026 21:05:07"))
        ' Empty input gives unquoted null while dates come quoted, so the result goes straight
        ' into SQL text.
        Assert.Equal("null", f_dtgra(""))
        Assert.Equal("'2026-03-05 21:05'", f_dthgra("05/03/2026 21:05"))
        Assert.Equal("null", f_dthgra(""))
    End Sub

    <Fact>
    Public Sub UmParmSetGravaEAtualizaEUmParmRecLe()
        um_parm_set(0, 901, "_teste", "usuario_teste", "1|0|")
        Assert.Equal("1|0|", um_parm_rec(0, 901, "", "_teste", "usuario_teste"))
        ' A second set with the same keys replaces the value instead of adding one, and another
        ' number (902) reads "".
        um_parm_set(0, 901, "_teste", "usuario_teste", "0|1|")
        Assert.Equal("0|1|", um_parm_rec(0, 901, "", "_teste", "usuario_teste"))
        Assert.Equal("", um_parm_rec(0, 902, "", "_teste", "usuario_teste"))
    End Sub

    <Fact>
    Public Sub FgSqlRetornaOErroAoChamador()
        g_erro = ""
        ' With "*retorna o erro*" in the text, fg_sql returns Nothing and leaves the error number,
        ' " - " and the message in g_erro.
        Assert.Null(fg_sql("select * from tb_nao_existe", "*retorna o erro* teste"))
        Assert.StartsWith("-2147467259 - ", g_erro)
        Assert.Contains("tb_nao_existe", g_erro)
    End Sub
End Class
