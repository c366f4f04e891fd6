' Opens the database connection for the current client and supplies date and time helpers that
' prefer the database clock. The opening routine checks the current client row of g_dados_cliente
' against a fixed list to pick an ini file. If another row already uses that ini, it reuses the
' connection. Otherwise it reads the base type and database path from the ini, builds a Jet OLEDB
' connection string and opens objConn. It reports back only through globals: g_erro, g_base, g_sai
' and the row's columns 0 and 3. bc_dt_hoje and bc_dt_time query the database date and time for
' g_base and fall back to the local clock.
Partial Module Module1

    ' Adodb constants

    ' Recordsets

    Sub zzzzzzzzparametro_de_abertura(ByVal p_comunica)
        ' Any runtime error, including from FileOpen or objConn.Open, jumps to erro_banco, which
        ' turns it into a g_erro message instead of raising it.
        On Error GoTo erro_banco

        ' g_erro is cleared first so callers can test it on return: empty means the connection was
        ' opened or reused, and "*erro*|..." means failure.
        g_erro = ""
        Dim credencial As String
        Dim sql_carrega As String
        Dim rc As String

        Dim usuario_banco As String
        Dim senha_banco As String
        sql_carrega = ""
        credencial = ""
        rc = ""
        usuario_banco = "<usuario>"
        senha_banco = "<senha>"

        MsgBox("111111111111111111111rc=" & rc & "  g_base=" & g_base & "  g_serie=" & g_serie)

        Dim fr As Integer
        Dim var_linha As String
        fr = FreeFile()
        var_linha = ""


        ' Column 1 and column 2 of row g_dados_cliente_i must both match one of these pairs. A
        ' match sets the ini path and g_base to "access". With no match, var_linha stays empty.
        If g_dados_cliente(g_dados_cliente_i, 1) = "065365435207" Then
            If g_dados_cliente(g_dados_cliente_i, 2) = "BravalioHotel" Then
                var_linha = "D:\_zclientes\Bravalio\mirotro.ini" 'pode ser outra , so colocar aqui
                g_base = "access"
            End If
        End If
        If g_dados_cliente(g_dados_cliente_i, 1) = "065537949261" Then
            If g_dados_cliente(g_dados_cliente_i, 2) = "#dono-s" Then
                var_linha = "D:\_zclientes\Bravalio\mirotro.ini" 'pode ser outra , so colocar aqui
                g_base = "access"
            End If
        End If
        If g_dados_cliente(g_dados_cliente_i, 1) = "066166239222" Then
            If g_dados_cliente(g_dados_cliente_i, 2) = "#dono-d" Then
                var_linha = "D:\_zclientes\Bravalio\mirotro.ini" 'pode ser outra , so colocar aqui
                g_base = "access"
            End If
        End If
        If g_dados_cliente(g_dados_cliente_i, 1) = "051247400500" Then
            If g_dados_cliente(g_dados_cliente_i, 2) = "#dono-d" Then
                var_linha = "D:\_zclientes\Bravalio\mirotro.ini" 'pode ser outra , so colocar aqui
                g_base = "access"
            End If
        End If
        ' For an unauthorized client, the serie and client are logged and the file log also gets
        ' p_comunica. g_erro is set, and the sub exits without touching objConn.
        If var_linha = "" Then
            Dim parametro As String

            parametro = "Serie: " & g_dados_cliente(g_dados_cliente_i, 1) & "  Cliente: " & g_dados_cliente(g_dados_cliente_i, 2)
            FAcessoRemotow.lis("parm-abert.[Cliente não autorizado]: " & parametro)
            parametro = parametro & " Linha SQL: " & p_comunica

            FAcessoRemotow.setarq("parametro_de_abertura [Cliente não autorizado]: " & parametro)
            g_erro = "*erro*|Cliente não autorizado"
            Exit Sub
        End If

        ' Scans rows from 0 up to the first row whose column 0 is empty. If any scanned row
        ' already holds this ini path in column 3, the current row is marked "sim" and shares the
        ' open connection without reopening.
        Dim i As Integer
        i = 0
        While g_dados_cliente(i, 0) <> ""
            If g_dados_cliente(i, 3) = var_linha Then
                g_dados_cliente(g_dados_cliente_i, 0) = "sim"
                g_dados_cliente(g_dados_cliente_i, 3) = var_linha
                FAcessoRemotow.setarq("Banco ja Aberto Cliente novo [mesma empresa]: " & var_linha)
                FAcessoRemotow.lis("Banco ja Aberto Novo Cliente: " & var_linha)
                Exit Sub
            End If
            i = i + 1
        End While


        ' Lines are read until one starts with "...". Each other line overwrites g_base. A line
        ' exactly "access" makes the following line g_ender_nome_db and stops the read. For
        ' example, "access" followed by a file path gives g_base "access" and that path.
        FileOpen(fr, var_linha, OpenMode.Input)
        While Not (EOF(fr) = True)

            Dim linha As String
            linha = LineInput(fr)
            If Mid(linha, 1, 3) = "..." Then
                Exit While
            End If

            g_base = linha
            If linha = "access" Then
                linha = LineInput(fr)
                g_ender_nome_db = linha
                Exit While

            End If
        End While
        FileClose(fr)
        ' Only "access" builds a connection string here; for any other g_base, credencial stays
        ' empty.
        If g_base = "access" Then
            rc = g_ender_nome_db & ";Jet OLEDB:Database Password=" & g_kmx & ";"
            credencial = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
        End If

        credencial = credencial & rc
        objConn.ConnectionString = credencial

        ' Client-side cursor location is set before Open so it applies to the session.
        objConn.Mode = ADODB.ConnectModeEnum.adModeReadWrite
        objConn.CursorLocation = adUseClient
        objConn.Open()

        ' objrs_select runs its queries on the same objConn with a static cursor.
        objrs_select.ActiveConnection = objConn

        'Run sql select scripts against client or database side cursors 
        If g_base = "mysql" Then objrs_select.CursorLocation = adUseClient
        objrs_select.CursorType = adOpenStatic

        rsdiu.LockType = adLockOptimistic

        If g_base = "access" Then
            objConn.Properties(77).Value = 178000
        End If
        If g_base = "oracle" Then
        End If

        ' Recording the ini path and "sim" on success is what lets the scan above share this
        ' connection with later clients of the same ini.
        g_dados_cliente(g_dados_cliente_i, 3) = var_linha
        g_dados_cliente(g_dados_cliente_i, 0) = "sim"
        g_sai = "nao"

        FAcessoRemotow.setarq("parametro_de_abertura - Abriu Banco: " & var_linha)
        FAcessoRemotow.lis("Abriu Banco: " & var_linha)
        Exit Sub
' For access, the error message shows the database path; otherwise it shows g_suporte.
' FileClose(fr) here closes the ini if the error happened while it was open.
erro_banco:
        sql_carrega = ""
        If g_base = "access" Then
            sql_carrega = "Atenção! Não foi possível estabelecer conexão com o banco de dados (access)" & Chr(13) & "Endereço : '" & g_ender_nome_db & "'" & Chr(13) & Chr(13) & "Erro: " & Err.Number & " - " & Err.Description
        Else
            sql_carrega = "Atenção! Não foi possível estabelecer conexão com o banco de dados (" & g_base & "), entre em contato com:" & Chr(13)
            sql_carrega = sql_carrega & g_suporte & Chr(13) & Chr(13)
            sql_carrega = sql_carrega & "Erro: " & Err.Number & " - " & Err.Description

        End If
        FileClose(fr)

        ' Both branches above fill sql_carrega, so g_erro always gets the message.
        If sql_carrega <> "" Then
            g_erro = "*erro*|" & sql_carrega
        End If
        FAcessoRemotow.lis("Erro Abertura Banco: " & sql_carrega)
        FAcessoRemotow.setarq("parametro_de_abertura - Erro Abertura Banco g_erro: " & g_erro)
    End Sub

    ''' <summary>
    ''' Milliseconds since UTC midnight; the value restarts near zero each day, so a difference
    ''' taken across midnight comes out negative.
    ''' </summary>
    Public Function Sg_timer()
        Return DateTime.UtcNow.TimeOfDay.TotalMilliseconds

    End Function


    ''' <summary>
    ''' Date comes from bc_dt_hoje. Time comes from the database for access, sqlserver and mysql,
    ''' and from the local HH:mm clock otherwise.
    ''' </summary>
    Public Function bc_dt_time() As String

        Dim rsl As ADODB.Recordset
        Dim sql As String

        Dim rc As String
        Dim rtime As String
        Dim rdt As String
        rdt = bc_dt_hoje()

        rtime = bc_Time_agora()
        rtime = IIf(rtime = "00:00:00", "00:00:01", rtime)

        If g_base = "access" Then

            sql = "       select time() as banco_time "

            rsl = fg_sql(sql, " ")

            If rsl.EOF = False Then
                rtime = rsl.Fields("banco_time").Value
            End If

            rsl.Close()
            rsl = Nothing
        End If
        If g_base = "sqlserver" Then

            sql = " select getdate() as banco_time "

            rsl = fg_sql(sql, " ")

            If rsl.EOF = False Then
                rtime = rsl.Fields("banco_time").Value


            End If

            rsl.Close()
            rsl = Nothing
        End If
        If g_base = "mysql" Then

            sql = "       select now() as banco_time "

            rsl = fg_sql(sql, " ")

            If rsl.EOF = False Then
                ' now() gives date and time separated by a space; piece 2 keeps only the time
                ' part.
                rtime = piece(rsl.Fields("banco_time").Value, 2, " ")

            End If

            rsl.Close()
            rsl = Nothing
        End If

        ' bc_Time_agora returns HH:mm, so local midnight arrives as "00:00". Both midnight forms
        ' are replaced by "00:00:01".
        rtime = IIf(rtime = "00:00", "00:00:01", rtime)
        rtime = IIf(rtime = "00:00:00", "00:00:01", rtime)

        ' Result is the date and time joined by one space, each passed through Fg_rec_strg with
        ' its pattern.
        rc = Fg_rec_strg(rdt, "dd/MM/yyyy") + " " + Fg_rec_strg(rtime, "HH:mm:ss")
        Return rc


    End Function
    ''' <summary>
    ''' Formats local time without seconds, for example "14:05".
    ''' </summary>
    Public Function bc_Time_agora() As String
        Dim rh As String
        rh = Format(DateTime.Now, "HH:mm")
        Return IIf(rh = "00:00:00", "00:00:01", rh)
    End Function
    Public Function bc_dt_hoje() As String

        Dim rc As String
        Dim rsl As ADODB.Recordset
        Dim sql As String
        rsl = New ADODB.Recordset
        sql = ""
        ' Until g_abriu_db is "sim", the local date is returned without any query.
        If g_abriu_db <> "sim" Then
            rc = Format(DateTime.Now, "dd/MM/yyyy")
            Return Fg_rec_strg(rc, "dd/MM/yyyy")
        End If

        If g_base = "access" Then
            sql = "       select date() as banco_data "
        End If
        If g_base = "sqlserver" Then
            sql = " select getdate() as banco_data "
        End If
        If g_base = "mysql" Then
            sql = "       select curdate() as banco_data "
        End If
        ' The local date is preset as the fallback when the query returns no row.
        rc = Format(DateTime.Now, "dd/MM/yyyy")
        rsl = fg_sql(sql, " ")

        If rsl.EOF = False Then

            rc = rsl.Fields("banco_data").Value

        End If

        rsl.Close()
        rsl = Nothing
        Return Fg_rec_strg(rc, "dd/MM/yyyy")

    End Function
End Module
