' Builds comma-separated lists of cost-center codes from the database and checks date and time
' text typed by users. The cost-center functions each join recordset rows with commas and drop the
' trailing one. Fp_ccusto_usuario stores its results in the module-level g_ccusto_usuario and
' g_ccustog_usuario; the latter is a list of quoted group names, the form fg_ccusto_do_grupo's IN
' clause takes. The checking functions report problems through the shared g_erro, clearing it at
' the start or on success, so callers must read g_erro right after each call. f_dt_critica hands
' any time part to f_critica_hora or f_critica_hora_seg.
Imports ADODB
Imports System.Data.OleDb
Imports System.Math
Imports System.Net.Mail
Imports System.IO.Compression.ZipFile

Partial Module Module1


    ''' <summary>
    ''' Returns the codes of one group's cost centers in ascending order, e.g. rows 10 and 20 give
    ''' "10,20,", trimmed to "10,20"; a group with no rows gives "".
    ''' </summary>
    Function f_ccusto_usuario(x_grupo) As String
        Dim rst As ADODB.Recordset
        Dim sql As String
        Dim retorno As String
        retorno = ""

        sql = "         select  b.tb_centrocusto_codigo  "
        sql = sql & "    from  tb_ccustog b             "
        ' Concatenating with "" turns a Nothing argument into an empty string, and doubling
        ' apostrophes keeps a name such as O'Neil inside the SQL literal.
        sql = sql & "   where  b.tb_ccustog_nome = '" & Replace(x_grupo & "", "'", "''") & "'"
        sql = sql & " order by b.tb_centrocusto_codigo  "

        rst = fg_sql(sql, "Modulo 1 : f_ccusto_usuario")

        While rst.EOF = False
            retorno = retorno & rst.Fields("tb_centrocusto_codigo").Value & ","
            rst.MoveNext()
        End While
        rst.Close()
        rst = Nothing
        ' This value is always replaced by the If below, which removes the trailing comma.
        f_ccusto_usuario = retorno

        If retorno <> "" Then
            f_ccusto_usuario = Mid(retorno, 1, Len(retorno) - 1)
        Else
            f_ccusto_usuario = ""
        End If

    End Function


    ''' <summary>
    ''' Returns the distinct codes of cost centers in the given groups that still have at least one
    ''' employee of the group's companies with situation '0' and active '1'.
    ''' </summary>
    Function fg_ccusto_do_grupo(p_filtro_para_acesso_ao_banco_de_dados_grupo)
        Dim rst As ADODB.Recordset
        Dim sql As String

        sql = "         select  distinct c.tb_centrocusto_codigo  "
        sql = sql & "    from  tb_funcionario  f , "
        sql = sql & "          tb_centrocusto  c , "
        sql = sql & "          tb_ccustog      g   "
        sql = sql & "   where  f.tb_empresa_codigo       in " & Fg_grupo_empresa()
        sql = sql & "     and  f.tb_funcionario_situacao = '0' "
        sql = sql & "     and  f.tb_funcionario_ativo    = '1' "
        sql = sql & "     and  ( f.tb_funcionario_dtrecisao is null "
        ' An employee whose dismissal date is today or later is still counted.
        sql = sql & "           or  f.tb_funcionario_dtrecisao >= " & f_dtgra(bc_dt_hoje())
        sql = sql & "          ) "
        sql = sql & "     and  c.tb_centrocusto_codigo = g.tb_centrocusto_codigo "
        sql = sql & "     and  f.tb_centrocusto_codigo = c.tb_centrocusto_codigo "
        ' The argument goes into the SQL unescaped, so it must already be a quoted list such as
        ' 'A','B' (the shape of g_ccustog_usuario).
        sql = sql & "     and  g.tb_ccustog_nome in (" & p_filtro_para_acesso_ao_banco_de_dados_grupo & ") "

        rst = fg_sql(sql, "centro de custo do grupo - funcao: fg_ccusto_do_grupo")

        fg_ccusto_do_grupo = ""
        While rst.EOF = False
            fg_ccusto_do_grupo = fg_ccusto_do_grupo & rst.Fields("tb_centrocusto_codigo").Value & ","
            rst.MoveNext()
        End While
        rst.Close()
        rst = Nothing
        If fg_ccusto_do_grupo <> "" Then
            fg_ccusto_do_grupo = Mid(fg_ccusto_do_grupo, 1, Len(fg_ccusto_do_grupo) - 1)
        End If
    End Function


    ''' <summary>
    ''' Trims the value and removes every apostrophe, double quote, comma and pipe (codes 39, 34,
    ''' 44, 124), e.g. " a,'b| " becomes "ab".
    ''' </summary>
    Function fg_aspa(ByVal var)

        Dim i As Integer
        Dim vararq As String
        vararq = Trim(f_Null(var))
        For i = 1 To Len(vararq)
            If (AscW(Mid(vararq, i, 1)) = 39 Or AscW(Mid(vararq, i, 1)) = 34 Or AscW(Mid(vararq, i, 1)) = 44 Or AscW(Mid(vararq, i, 1)) = 124) Then
                vararq = Mid(vararq, 1, i - 1) & Mid(vararq, i + 1, Len(vararq))
                ' Stepping back rechecks the position the next character slid into, so two marks
                ' in a row are both removed.
                i = i - 1
            End If
            ' The For bound was fixed at the starting length, so this exit ends the loop once the
            ' shortened string has been scanned.
            If i >= Len(vararq) Then
                fg_aspa = vararq
                Exit For
            End If
        Next i
        fg_aspa = vararq
    End Function


    ''' <summary>
    ''' Turns partial date text into dd/MM/yyyy (with the current separator), filling a missing
    ''' month or year from today. It returns "" with g_erro set when the date is rejected, and ""
    ''' with g_erro empty for blank input.
    ''' </summary>
    Function f_dt_critica(xdt)

        f_dt_critica = ""
        Dim i As Integer
        Dim j As String
        Dim separador_data As String

        Dim vhora As String

        g_erro = ""

        xdt = Trim(xdt)
        If xdt = "" Then
            Exit Function
        End If

        vhora = ""
        ' Exactly 19 characters is read as "dd/MM/yyyy hh:mm:ss"; the 8 characters from position
        ' 12 are kept as the time.
        If Len(xdt) = 19 Then
            vhora = Mid(xdt, 12, 8)
            xdt = Mid(xdt, 1, 10)
        End If

        ' The separator is taken from the first non-digit in today's formatted date, so input must
        ' use the same one.
        j = Fg_dthoje()
        For i = 1 To Len(j)
            If Not IsNumeric(Mid(j, i, 1)) Then
                separador_data = Mid(j, i, 1)
                Exit For
            End If
        Next i
        If Not IsNumeric(Replace(xdt, separador_data, "")) Then
            g_erro = "Dia inválido!"
            Exit Function
        End If

        If Len(xdt) = 1 Then
            xdt = "0" & xdt
        End If

        ' A day alone gets today's month and year, e.g. "5" becomes "05" and then
        ' "05/<month>/<year>".
        If Len(xdt) = 2 Then
            xdt = xdt & separador_data & Fg_rec_strg(Fg_dthoje_hora(), "MM") & separador_data & Fg_rec_strg(Fg_dthoje_hora(), "yyyy")
        End If
        j = xdt
        ' Pads a one-digit day and then a one-digit month, e.g. "5/3" becomes "05/3", then
        ' "05/03", and the length-5 rule below appends the year.
        If IsNumeric(Mid(j, 1, 1)) Then
            If Not IsNumeric(Mid(j, 2, 1)) Then
                j = "0" & j
            End If
        End If
        If Not IsNumeric(Mid(j, 3, 1)) Then
            If IsNumeric(Mid(j, 4, 1)) Then
                If Not IsNumeric(Mid(j, 5, 1)) Then
                    j = Mid(j, 1, 3) & "0" & Mid(j, 4, Len(j))
                End If
            End If
        End If
        If Len(j) = 5 Then
            j = j & separador_data & Fg_rec_strg(Fg_dthoje_hora(), "yyyy")
        End If
        ' Four characters with no separators, such as "0503", get the year appended directly as
        ' digits.
        If Len(j) = 4 Then
            j = j & Fg_rec_strg(Fg_dthoje_hora(), "yyyy")
        End If

        ' Removes separators so exactly 8 digits ddMMyyyy remain to be rebuilt below.
        For i = 1 To Len(j)
            If Not IsNumeric(Mid(j, i, 1)) Then
                j = Mid(j, 1, i - 1) & Mid(j, i + 1, Len(j))
            End If
        Next i
        If Len(j) > 8 Then
            g_erro = "Dia inválido!"
            Exit Function
        End If

        'aqui posso facilmente colocar os caracteres de formatacao do campo pois analisei a data 
        j = Mid(j, 1, 2) & separador_data & Mid(j, 3, 2) & separador_data & Mid(j, 5, 4)
        
        xdt = j
        ' VB converts the two-character text to a number for these comparisons, giving separate
        ' messages for day above 31 and month above 12.
        If Mid(xdt, 1, 2) > 31 Then
            g_erro = "Dia inválido!"
            Exit Function
        End If
        If Mid(xdt, 4, 2) > 12 Then
            g_erro = "Mês inválido!"
            Exit Function
        End If
        If Not IsDate(xdt) Then
            g_erro = "Data inválida!"
            Exit Function
        End If
        If Len(Fg_rec_strg(xdt, "dd" & separador_data & "MM" & separador_data & "yyyy")) <> 10 Then
            g_erro = "Data inválida!"
            Exit Function
        End If

        j = ""
        ' With errors ignored, a CDate that fails leaves j empty, which the next test reports.
        On Error Resume Next
        j = CDate(Fg_rec_strg(xdt, "dd" & separador_data & "MM" & separador_data & "yyyy"))
        If j = "" Then
            g_erro = "Data inválida!"
            Exit Function
        End If
        On Error GoTo 0

        j = DateDiff("d", Fg_rec_strg(xdt, "dd" & separador_data & "MM" & separador_data & "yyyy"), Fg_rec_strg(xdt, "dd" & separador_data & "MM" & separador_data & "yyyy"))
        If j = "" Then
            g_erro = "Data inválida!"
            Exit Function
        End If

        ' Only dates from 01/01/1900 to 01/01/2100 are accepted.
        If CDate("01/01/1900") > CDate(xdt) Then
            g_erro = "Data com intervalo maior que 100 anos da data de hoje!"
            Exit Function
        End If
        If CDate(xdt) > CDate("01/01/2100") Then
            g_erro = "Data com intervalo maior que 100 anos da data de hoje!"
            Exit Function
        End If

        ' A time part is checked only after the date passes, and an error from it makes the whole
        ' result "".
        If vhora <> "" Then
            If Len(vhora) < 6 Then
                vhora = f_critica_hora(vhora)
            Else
                vhora = f_critica_hora_seg(vhora)
            End If
            If g_erro <> "" Then
                Exit Function
            End If
        End If
        If vhora <> "" Then
            vhora = " " & vhora
        End If

        ' Result is the normalized date, followed by a space and the checked time when one was
        ' given.
        f_dt_critica = Fg_rec_strg(xdt, "dd" & separador_data & "MM" & separador_data & "yyyy") & vhora

        If Abs(CDbl(Fg_rec_strg(Fg_dthoje_hora(), "yyyy")) - CDbl(Fg_rec_strg(xdt, "yyyy"))) > 5 Then
        End If
    End Function


    ''' <summary>
    ''' Checks a time as hh:mm:ss. Short inputs are padded, but only an 8-character result passes,
    ''' e.g. "14:30:05" passes while "1430" becomes "14:30" and is rejected for its length.
    ''' </summary>
    Function f_critica_hora_seg(hr)
        f_critica_hora_seg = ""
        hr = Trim(hr)
        If hr = "" Then Exit Function

        Dim sai As String
        sai = ""

        If Len(hr) = 1 Then hr = Fg_rec_strg(hr, "00") & ":00"
        If Len(hr) = 2 Then hr = hr & ":00"
        If Len(hr) = 3 And Mid(hr, 3, 1) <> ":" Then hr = hr & "0"
        If Len(hr) = 3 And Mid(hr, 3, 1) = ":" Then hr = hr & "00"
        If Len(hr) = 4 Then hr = Mid(hr, 1, 2) & ":" & Mid(hr, 3, 2)

        If Len(hr) <> 8 Then sai = "erro"
        If Mid(hr, 3, 1) <> ":" Then sai = "erro"
        If Mid(hr, 6, 1) <> ":" Then sai = "erro"
        If Not (IsNumeric(Mid(hr, 1, 2)) And IsNumeric(Mid(hr, 4, 2)) And IsNumeric(Mid(hr, 7, 2))) Then sai = "erro"
        ' AndAlso keeps CDbl from running when an earlier test already found non-numeric parts.
        If sai = "" AndAlso ((CDbl(Mid(hr, 1, 2)) > 23) Or (CDbl(Mid(hr, 4, 2)) > 59)) Then sai = "erro"
        If sai = "" AndAlso CDbl(Mid(hr, 7, 2)) > 59 Then sai = "erro"
        If sai <> "" Then
            g_erro = "digite a hora corretamente"
            Exit Function
        End If
        g_erro = ""
        f_critica_hora_seg = hr
    End Function

    ''' <summary>
    ''' Accepts hh:mm or hh:mm:ss after padding, e.g. "930" becomes "0930" then "09:30", and "9:3"
    ''' becomes "9:30" then "09:30".
    ''' </summary>
    Function f_critica_hora(hr)
        f_critica_hora = ""
        hr = Trim(hr)
        If hr = "" Then Exit Function

        Dim sai As String
        sai = ""

        If Len(hr) = 1 Then hr = Fg_rec_strg(hr, "00") & ":00"
        If Len(hr) = 2 Then hr = hr & ":00"
        If Len(hr) = 3 And InStr(1, hr, ":") = 0 Then hr = "0" & hr
        If Len(hr) = 3 And Mid(hr, 3, 1) <> ":" Then hr = hr & "0"
        If Len(hr) = 3 And Mid(hr, 3, 1) = ":" Then hr = hr & "00"
        If Len(hr) = 4 Then
            If InStr(1, hr, ":") > 0 Then
                hr = "0" & hr
            Else
                hr = Mid(hr, 1, 2) & ":" & Mid(hr, 3, 2)
            End If
        End If
        ' A valid hh:mm:ss returns here; an invalid one falls through, and the checks below
        ' replace this message.
        If Len(hr) = 8 Then
            If IsNumeric(Mid(hr, 1, 2)) Then
                If Val(Mid(hr, 1, 2)) < 24 Then
                    If Mid(hr, 3, 1) = ":" Then
                        If IsNumeric(Mid(hr, 4, 2)) Then
                            If Val(Mid(hr, 4, 2)) < 60 Then
                                If Mid(hr, 6, 1) = ":" Then
                                    If IsNumeric(Mid(hr, 7, 2)) Then
                                        If Val(Mid(hr, 7, 2)) < 60 Then
                                            g_erro = ""
                                            f_critica_hora = hr
                                            Exit Function
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            g_erro = "digite a hora corretamente"
        End If

        If Len(hr) <> 5 Then sai = "erro"
        If Mid(hr, 3, 1) <> ":" Then sai = "erro"
        ' The range test comes before the numeric test, so non-numeric text ends with the generic
        ' message. Numeric but out-of-range text such as "25:10" is still returned with g_erro
        ' set, so callers must check g_erro rather than the result.
        If (Val(Mid(hr, 1, 2)) > 23) Or (Val(Mid(hr, 4, 2)) > 59) Then sai = "erro maior que 23 ou 59"
        If Not (IsNumeric(Mid(hr, 1, 2)) And IsNumeric(Mid(hr, 4, 2))) Then sai = "erro"
        If sai <> "" Then
            If sai = "erro maior que 23 ou 59" Then
                g_erro = "Digite a hora corretamente: Hora menor que 24 e minutos menor que 60"
                f_critica_hora = hr
            Else
                g_erro = "Digite a hora corretamente"
            End If
            Exit Function
        Else
            g_erro = ""
            f_critica_hora = hr
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Today's date as text; f_dt_critica reads its date separator from this.
    ''' </summary>
    Function Fg_dthoje()
        Fg_dthoje = Format(Now, "dd/MM/yyyy")
    End Function

    ''' <summary>
    ''' Returns the current date and time itself, which callers format with Fg_rec_strg.
    ''' </summary>
    Function Fg_dthoje_hora()
        Fg_dthoje_hora = Now()
    End Function


    ''' <summary>
    ''' Loads the cost centers and group names linked to g_usuario, removes duplicates, and stores
    ''' both lists in globals. It returns "" on success.
    ''' </summary>
    Function Fp_ccusto_usuario()

        On Error GoTo sai

        Dim rst As ADODB.Recordset
        Dim sql As String
        sql = "         select  a.tb_usuario_usuario    ,"
        sql = sql & "          a.tb_ccustog_nome       ,"
        sql = sql & "          b.tb_centrocusto_codigo  "
        sql = sql & "    from  tb_usuarioccusto  a ,    "
        sql = sql & "          tb_ccustog b             "
        sql = sql & "   where  a.tb_usuario_usuario = '" & Replace(g_usuario, "'", "''") & "'"
        sql = sql & "     and  a.tb_ccustog_nome = b.tb_ccustog_nome"
        sql = sql & " order by b.tb_centrocusto_codigo  "

        On Error GoTo sai
        rst = fg_sql(sql, " ")
        ' The handler is turned off after the query, so an error while reading rows is not sent to
        ' sai.
        On Error GoTo 0

        Dim banco1 As String
        Dim ccusto_usuario As String
        Dim ccustog_usuario As String

        ccusto_usuario = ""
        ccustog_usuario = ""

        ' Seeding with ",13," keeps code 13 out of the list; commas on both sides stop "3" from
        ' matching inside "13". Rows (13,A), (20,A), (20,B) give "20" and "'A','B'".
        banco1 = ",13,"
        While rst.EOF = False
            If InStr(1, banco1, "," & rst.Fields("tb_centrocusto_codigo").Value & ",") = 0 Then
                banco1 = banco1 & rst.Fields("tb_centrocusto_codigo").Value & ","
                If ccusto_usuario <> "" Then
                    ccusto_usuario = ccusto_usuario & ","
                End If
                ccusto_usuario = ccusto_usuario & rst.Fields("tb_centrocusto_codigo").Value
            End If
            ' A group is added only if its quoted name is not already in the list.
            If InStr(1, ccustog_usuario, "'" & rst.Fields("tb_ccustog_nome").Value & "'") = 0 Then
                If ccustog_usuario <> "" Then
                    ccustog_usuario = ccustog_usuario & ","
                End If
                ccustog_usuario = ccustog_usuario & "'" & rst.Fields("tb_ccustog_nome").Value & "'"
            End If
            rst.MoveNext()
        End While
        rst.Close()
        rst = Nothing

        ' The globals change only when the whole load succeeds.
        g_ccusto_usuario = ccusto_usuario
        g_ccustog_usuario = ccustog_usuario
        Fp_ccusto_usuario = ""
        Exit Function

' On error the return value is never assigned, so the function returns Nothing and the globals
' keep their earlier values.
sai:
        If Not rst Is Nothing Then rst.Close()
        rst = Nothing
        MsgBox("erro na rotina Fp_ccusto_usuario... na instalacao esta ok")
        On Error GoTo 0
    End Function

End Module
