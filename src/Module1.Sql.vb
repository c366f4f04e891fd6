' Validates employee codes against the database and runs SQL text through a retrying executor.
' fg_sql calls fg_sql_exec in a loop until the shared flag g_fg_sql becomes "sim", tracing each
' call to a problem file and, after a timeout, writing an error file and asking the user whether
' to keep trying. Each successful non-SELECT command can be passed to fp_comandos, which appends a
' two-line audit record whose filtering depends on the series name in g_serie. f_critic_func
' builds its employee query and sends it through fg_sql, then checks company group, active flag
' and cost center. A browser-path check, a system-directory helper, a null-terminated buffer trim
' and Win32-style structures complete the module.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Net.Security
Imports Microsoft.Win32
Partial Module Module1

    ''' <summary>
    ''' Returns the employee name, or "" with the reason left in g_erro. g_erro is cleared first, so
    ''' a stale message never survives a good code. An empty code returns "" with no error and no
    ''' query.
    ''' </summary>
    Public Function f_critic_func(ByVal p_txt_codigo_func) As String
        Dim v_funcionario_nome As Object, v_ssql As String, v_tabela As ADODB.Recordset
        Dim wvar_critic_codigo_func As String, i As Integer, v_erro As String
        Dim wv_celula As String

        g_erro = ""

        wvar_critic_codigo_func = fg_aspa(Trim(p_txt_codigo_func))

        If wvar_critic_codigo_func <> "" Then
            If Not IsNumeric(wvar_critic_codigo_func) Then
                g_erro = "Código de Funcionário não cadastrado"
                f_critic_func = ""
                GoTo saida
            End If
        End If

        ' IsNumeric alone is not enough: "12.5" and "-3" pass it, but this loop rejects any
        ' character outside '0' to '9'. For "12.5", the '.' ends the check with the "not
        ' registered" message.
        For i = 1 To Len(wvar_critic_codigo_func)
            If Asc(Mid$(wvar_critic_codigo_func, i, 1)) < 48 Or
           Asc(Mid$(wvar_critic_codigo_func, i, 1)) > 57 Then
                g_erro = "Código de Funcionário não cadastrado"
                f_critic_func = ""
                GoTo saida
            End If
        Next i


        If wvar_critic_codigo_func <> "" Then
            ' acessar a TABELA DE (FUNCIONÁRIO)
            v_ssql = "         select  tb_funcionario_nome       , "
            v_ssql = v_ssql & "          tb_empresa_codigo         , "
            v_ssql = v_ssql & "          tb_centrocusto_codigo     , "
            v_ssql = v_ssql & "          tb_funcionario_dtadmissao , "
            v_ssql = v_ssql & "          tb_funcionario_dtrecisao  , "
            v_ssql = v_ssql & "          tb_funcionario_ativo      , "
            v_ssql = v_ssql & "          tb_funcionario_situacao    "
            v_ssql = v_ssql & "    from  tb_funcionario             "
            ' Only digits reach this point, so Val turns the code into a plain number. For example
            ' "007" becomes 7, and the query matches the numeric key regardless of leading zeros.
            v_ssql = v_ssql & "   where  tb_funcionario_codigo = " + CStr(Val(wvar_critic_codigo_func)) + ""

            v_tabela = fg_sql(v_ssql, "Modulo 1 :  f_critica_func")

            v_erro = ""

            ' No row yields the suffix "cadastrado", so the message becomes "Funcionário não
            ' cadastrado".
            If v_tabela.EOF Then
                ' o registro não esta cadastrado
                v_erro = "cadastrado"
            End If

            If v_erro = "" Then
                If g_acesso <> "acesso" Then
                    ' Skipped when g_acesso is "acesso". Otherwise two characters are dropped from
                    ' each end of the group list, and the rest is wrapped in commas and searched
                    ' for ",code,". This avoids partial matches: with an inner list "1,12",
                    ' company 2 is searched as ",2," in ",1,12," and is not found.
                    If InStr(1, "," & Mid(Fg_grupo_empresa(), 3, Len(Fg_grupo_empresa()) - 4) & ",", "," & v_tabela.Fields("tb_empresa_codigo").Value & ",") = 0 Then
                        v_erro = " pertence a empresa corrente!  O Funcionário pertence a empresa com o código : " & v_tabela.Fields("tb_empresa_codigo").Value
                    End If
                End If
            End If

            If v_erro = "" Then
                ' The active-flag check applies only when this filter holds the quoted text "'1'".
                ' A row whose tb_funcionario_ativo is not 1 then fails as "não ativo".
                If g_filtro_para_acesso_ao_banco_de_dados_ativo = "'1'" Then
                    If v_tabela.Fields("tb_funcionario_ativo").Value <> 1 Then
                        ' o registro esta desativado
                        v_erro = "ativo"
                    End If
                End If
            End If

            If v_erro = "" Then
                ' Uses the same comma-wrapped search as the company check, against the user's
                ' cost-center list. Unlike the other checks, this one runs on every lookup that
                ' got this far.
                If InStr(1, ("," & g_ccusto_usuario & ","), ("," & v_tabela.Fields("tb_centrocusto_codigo").Value & ",")) = 0 Then
                    v_erro = " pertence ao seu centro de custo"
                End If
            End If

            If v_erro = "" Then
                f_critic_func = v_tabela.Fields("tb_funcionario_nome").Value

                v_tabela.Close()
                v_tabela = Nothing
            Else
                ' Every failure message is "Funcionário não " plus the suffix chosen above. The
                ' recordset is closed on both branches.
                g_erro = "Funcionário não " & v_erro
                f_critic_func = ""

                v_tabela.Close()
                v_tabela = Nothing
            End If
        Else
            f_critic_func = ""
        End If
' The early rejections jump here before any recordset is opened, so nothing needs closing.
saida:
    End Function

    ''' <summary>
    ''' Returns "esta correto" only when g_navegador is set, Arq_dir finds it, and the first two
    ''' characters of that path (the drive, for a path such as C:\...) equal g_WindowsSysDir. Any
    ''' other case shows a message and returns "".
    ''' </summary>
    Public Function Arq_ver_endereco_do_IE()
        Dim opcao_drive_inscrito_no_ie As String, drive_inscrito_no_ie As String

        Arq_ver_endereco_do_IE = ""

        If g_navegador = "" Then
            Call ProcG_Msg("Por favor localize o navegador Navegador da Internet no Cadastro da Empresa")
            Exit Function
        End If
        If Arq_dir(g_navegador) = "" Then
            Call ProcG_Msg("Por favor localize o navegador Navegador da Internet no Cadastro da Empresa. OBS: Drive: " & g_WindowsSysDir)
            Exit Function
        End If

        If Mid(g_navegador, 1, 2) <> g_WindowsSysDir Then
            Call ProcG_Msg("Por favor localize o navegador Navegador da Internet no Cadastro da Empresa." & vbCr & "OBS: Drive: " & g_WindowsSysDir)
            Exit Function
        Else

            Arq_ver_endereco_do_IE = "esta correto"
            Exit Function

        End If

    End Function

    ''' <summary>
    ''' Returns the path given by Environment.SystemDirectory.
    ''' </summary>
    Public Function GetWindowsSysDir() As String

        Dim mystr As String = ""
        Dim chrs As String = Space(255)
        mystr = Environment.SystemDirectory()
        Return mystr

    End Function

    ''' <summary>
    ''' Cuts a fixed-size text buffer at its first null character. For "abc" &amp; vbNullChar &amp;
    ''' "xx" it returns "abc"; with no null present the whole buffer comes back.
    ''' </summary>
    Public Function StringFromBuffer(ByVal Buffer As String) As String
        Dim p As Long
        p = InStr(Buffer, vbNullChar)
        If p > 0 Then StringFromBuffer = Left$(Buffer, p - 1) _
                  Else StringFromBuffer = Buffer
    End Function
    ''' <summary>
    ''' Appends an audit record of a data-changing command to g_endereco_arquivo_de_manipulacao.
    ''' Commands whose first word is SELECT write nothing.
    ''' </summary>
    Sub fp_comandos(ByVal p_ssql, ByVal p_codigo)

        Dim v_ssql As String, v_ssql_str As String, v_ssql_timer As String
        Dim v_arquivo_num As Integer, v_descricao As String
        Dim Nome_arquivo_padrao_opcao_nova_MiroTroOff As String   ' estes arquivos são manipulados no servidor de aplicação

        '1|codigo_usuario|dthora|codigo_compamente (FORM) descricao_componete
        '2|comando sql

        v_ssql = Trim(p_ssql)

        If UCase(piece(v_ssql, 1, " ")) = "SELECT" Then

        Else

            Do While True
                ' Collapses runs of spaces by repeated passes. "a    b" becomes "a  b" and then "a
                ' b", so the series filters below can match texts like " tb_feriado " with single
                ' spaces.
                v_ssql = Replace(v_ssql, "  ", " ")
                If InStr(1, v_ssql, "  ") = 0 Then
                    Exit Do
                End If
            Loop

            ' For Norvedor only commands with " tb_feriado " and without ",'fo' " are written; all
            ' others leave without an audit line.
            If piece(g_serie, 2, "|") = "Norvedor" Then
                If InStr(1, v_ssql, " tb_feriado ") = 0 Then
                    Exit Sub
                ElseIf InStr(1, v_ssql, ",'fo' ") > 0 Then
                    Exit Sub
                Else
                    Do While True
                        v_ssql = Replace(v_ssql, "  ", " ")
                        If InStr(1, v_ssql, "  ") = 0 Then
                            Exit Do
                        End If
                    Loop
                End If
            End If

            ' For DALVOVEX only commands naming tb01_func or _Bloqueio_Espaco are written.
            If piece(g_serie, 2, "|") = "DALVOVEX" Then
                If InStr(1, v_ssql, "tb01_func") = 0 Then
                    If InStr(1, v_ssql, "_Bloqueio_Espaco") = 0 Then
                        Exit Sub
                    End If
                End If
            End If

            ' The trailing space added here is stripped again when the command line is printed, so
            ' the record holds the collapsed command as is.
            v_ssql_str = v_ssql & " "
            v_ssql_timer = Sg_timer()

            If InStr(1, v_ssql_timer, ",") = 0 Then
                v_ssql_timer = "00"
            Else
                ' Keeps up to three characters after the comma of Sg_timer, or "00" when it has no
                ' comma. These become a two-digit fraction in the record: "5" gives Mid("105",2,2)
                ' = "05", and "123" gives "23".
                v_ssql_timer = Mid(v_ssql_timer, (InStr(1, v_ssql_timer, ",") + 1), 3)
            End If

            '-----------------------------------------------
            '------ verificar se o arquivo ja existe. se nao existir gerar arquivo
            '-----------------------------------------------

            If Arq_dir(g_endereco_arquivo_de_manipulacao) = "" Then
                ' The folder is derived by replacing g_nome_db_cliente inside g_ender_nome_db with
                ' "Manipulacao de Dados". Opening for Output then creates the file empty.
                Arq_cria_pasta(Replace(g_ender_nome_db, g_nome_db_cliente, "Manipulacao de Dados"))
                v_arquivo_num = FreeFile()

                On Error Resume Next

                FileOpen(v_arquivo_num, g_endereco_arquivo_de_manipulacao, OpenMode.Output)
                FileClose(v_arquivo_num)
            End If

            '-----------------------------------------------
            '------ gravar no arquivo
            '-----------------------------------------------

            v_arquivo_num = FreeFile()
            ' Errors from here on are ignored, so a failure to open or write the audit file does
            ' not stop the calling fg_sql.
            On Error Resume Next
            FileOpen(v_arquivo_num, g_endereco_arquivo_de_manipulacao, OpenMode.Append)
            On Error Resume Next
            ' The first record line is "1|user|date - time,fraction|active form plus
            ' description|p_codigo". The second is "2|" followed by the command.
            v_descricao = ""
            ' When several flags are set, the last one wins: Calcular overrides Classifica, which
            ' overrides Capturar.
            If g_chama_captura <> "" Then v_descricao = " - Capturar"
            If g_chama_classifica <> "" Then v_descricao = " - Classifica"
            If g_chama_calcula <> "" Then v_descricao = " - Calcular"

            '1 (data e hora )
            PrintLine(v_arquivo_num, "1|" & g_usuario & "|" & bc_dt_hoje() & " - " & bc_Time_agora() & "," &
                      Mid(100 + Val(v_ssql_timer), 2, 2) & "|" & fp_form_active() & v_descricao & "|" & p_codigo)

            On Error Resume Next

            '2(comando)
            PrintLine(v_arquivo_num, "2|" & Mid(v_ssql_str, 1, Len(v_ssql_str) - 1))

            On Error Resume Next

            FileClose(v_arquivo_num)

            On Error GoTo 0

        End If

    End Sub


    ''' <summary>
    ''' Runs s_ssql until it succeeds and returns what fg_sql_exec gives. That is an open recordset
    ''' for a SELECT, and Nothing for other commands. Markers in s_codigo change the behavior. "*#*"
    ''' only shows a message and still runs the command. A leading "*" suppresses the audit. A
    ''' "*retorna o erro*" prefix returns on the first failure.
    ''' </summary>
    Public Function fg_sql(ByVal s_ssql, ByVal s_codigo) As ADODB.Recordset

        Dim v_ssql As String, v_form As String
        Dim v_arquivo_num As Integer, v_tentativa As Long, v_timer As String, fg_tem_bloqueio As String
        Dim v_result As String, v_result2 As String, v_result3 As String, v_desvio_segundo As Long

        fg_sql = Nothing

        If InStr(1, s_codigo, "*#*") > 0 Then
            MsgBox("Não Liberado para rodar MirotroNuvem")
        End If

        ' On the first call, "inicio" truncates the problem file and writes a header line. The
        ' state then becomes "ja entrou", so this and every later call write entry, command and
        ' exit lines.
        If g_problema_ver = "inicio" Then
            g_problema_ver = "ja entrou"

            v_arquivo_num = FreeFile()
            FileOpen(v_arquivo_num, g_problema_endereco, OpenMode.Output)
            FileClose(v_arquivo_num)

            v_arquivo_num = FreeFile()
            v_ssql = "-- inicio: " & bc_dt_hoje() & " " & piece(bc_dt_time(), 2, " ") & "  g_serie:<" & g_serie & ">  g_usuario:<" & g_usuario & ">  nome da maquina:<" & ComputerName() & ">"
            FileOpen(v_arquivo_num, g_problema_endereco, OpenMode.Append)
            PrintLine(v_arquivo_num, v_ssql)

            FileClose(v_arquivo_num)
        End If

        v_desvio_segundo = 7
        If piece(g_serie, 2, "|") = "Norvedor" Then
            v_desvio_segundo = 20
        End If

        v_timer = Sg_timer()
        ' Reset so the loop runs at least once. fg_sql_exec sets it to "sim" or to "number -
        ' description".
        g_fg_sql = ""

        If g_problema_ver = "ja entrou" Then
            v_arquivo_num = FreeFile()
            v_ssql = "-- entra: " & bc_dt_hoje() & " " & piece(bc_dt_time(), 2, " ") & ">  s_codigo:<" & s_codigo & ">"
            FileOpen(v_arquivo_num, g_problema_endereco, OpenMode.Append)
            PrintLine(v_arquivo_num, v_ssql)
            v_ssql = "s_ssql:<" & s_ssql & ">"
            PrintLine(v_arquivo_num, v_ssql)
            FileClose(v_arquivo_num)
        End If

        Do While g_fg_sql <> "sim"
            v_tentativa = v_tentativa + 1

            ' Each pass re-sends the whole command, so a failed non-SELECT is executed again on
            ' the next pass.
            fg_sql = fg_sql_exec(s_ssql)

            ' The audit runs only for a successful non-SELECT whose code does not start with "*",
            ' and only when the global or the per-user manipulation flag is "1".
            If UCase(Mid(Trim(s_ssql), 1, 6)) <> "SELECT" Then
                If Mid(Trim(s_codigo), 1, 1) <> "*" Then
                    If g_endereco_manipulacao_ativo = "1" Or
                   g_endereco_manipulacao_usuario = "1" Then
                        If g_fg_sql = "sim" Then
                            fp_comandos(s_ssql, s_codigo)
                        End If
                    End If
                End If
            End If

            '-----------------------------------------------------------------------------------------------
            '    SE DEU ERRO RETORNAR PARA O PROGRAMA CHAMADOR PARA TRATAR OS ERROS NO FORMULÁRIO
            '-----------------------------------------------------------------------------------------------
            If g_fg_sql <> "sim" Then
                ' The prefix must match exactly in the first 16 characters. The caller then
                ' receives the error text in g_erro instead of the retry loop.
                If Mid(s_codigo, 1, 16) = "*retorna o erro*" Then
                    g_erro = g_fg_sql
                    Exit Function
                End If

                ' Failed passes repeat silently until 7 seconds (20 for Norvedor) have passed
                ' since v_timer; only then is the failure logged and the user asked.
                If Sg_timer() > v_timer + v_desvio_segundo Then

                    ' For Briravia this one error ends the program after the message, without the
                    ' error file or the retry prompt.
                    If piece(g_serie, 2, "|") = "Briravia" Then
                        ' Matched against the exact number-and-text string built by fg_sql_exec.
                        ' Any other error falls through to the normal error file and prompt.
                        If g_fg_sql = "-2147467259 - A operação deve usar uma consulta atualizável." Then

                            v_result2 = "Problemas no acesso ao Banco de Dados!" & vbCr & vbCr
                            v_result2 = v_result2 & "Entre em contato com o responsável pela rede, e solicite permissão para alterações na pasta abaixo:" & vbCr
                            v_result2 = v_result2 & "Endereço da pasta: " & g_ender_nome_db & vbCr & vbCr
                            v_result2 = v_result2 & "Tecle OK para fechar o sistema"

                            v_result = MsgBox(g_usuario & ", " & v_result2, MsgBoxStyle.OkOnly, "MIROTRO")
                            End
                        End If
                    End If

                    ' The error file is created empty if missing. A block with the error,
                    ' environment, attempt count, command and calling routine is then appended for
                    ' each timeout.
                    v_form = g_endereco & "_erro_tabela_bloqueada.txt"
                    If Arq_dir(v_form) = "" Then
                        v_arquivo_num = FreeFile()
                        FileOpen(v_arquivo_num, v_form, OpenMode.Output)
                        FileClose(v_arquivo_num)
                    End If

                    v_arquivo_num = FreeFile()
                    FileOpen(v_arquivo_num, v_form, OpenMode.Append)
                    PrintLine(v_arquivo_num, "-- inicio: " & Date.Now & " " & Date.Now & " --")
                    PrintLine(v_arquivo_num, "Erro:<" & g_fg_sql & ">")
                    PrintLine(v_arquivo_num, "g_base:<" & g_base & ">")
                    PrintLine(v_arquivo_num, "g_ender_nome_db:<" & g_ender_nome_db & ">   MIROTRO.exe:<" & App.Path & ">")
                    PrintLine(v_arquivo_num, "versao exe:<" & g_versao & ">  versao banco:<" & g_versao_banco & ">   endereco configuracoes(.ini):<" & g_nome_ini & ">")
                    PrintLine(v_arquivo_num, "g_usuario do sistema mirotro:<" & g_usuario & ">   usuario login no windows:<" & GetUser() & ">   nome da maquina:<" & ComputerName() & ">")
                    PrintLine(v_arquivo_num, "g_serie:<" & g_serie & ">  nro:<" & GetSerialNumber() & ">  g_macaddress:<" & g_macaddress & ">   versão do windows:<" & g_windows & ">    pasta do windows:<" & g_endereco_windowssysdir & ">")
                    PrintLine(v_arquivo_num, "tentativa de acesso:<" & v_tentativa & ">")
                    PrintLine(v_arquivo_num, "comando:<" & s_ssql & ">")
                    PrintLine(v_arquivo_num, "rotina (Form : comando):<" & fp_form_active() & s_codigo & ">      g_rotina:<" & g_rotina)
                    PrintLine(v_arquivo_num, "-- fim ")
                    FileClose(v_arquivo_num)

                    v_result2 = "Problemas no ACESSO aos dados (tempo: 5 segundos, tentativas: " & v_tentativa & ")" & vbLf & vbCr
                    v_result2 = v_result2 & "Deseja continuar tentando ? click SIM " & vbLf & vbCr
                    v_result2 = v_result2 & "ou envie o arquivo de erro localizado em: " & v_form & vbLf & vbCr
                    v_result2 = v_result2 & "para o responsável " & g_suporte & vbLf & vbCr
                    v_result = MsgBox(g_usuario & ", " & v_result2, MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "MIROTRO")
                    ' Any answer other than Yes, including No and Cancel, sets g_erro and ends the
                    ' program. Yes restarts v_timer, so another full window of silent retries
                    ' follows before the next prompt.
                    If v_result <> MsgBoxResult.Yes Then
                        g_erro = "terminar por erro"
                        End
                    End If
                    v_timer = Sg_timer()
                End If
            End If

        Loop

        ' Written only after a success, since a failure either returns early or ends the program.
        If g_problema_ver = "ja entrou" Then
            v_arquivo_num = FreeFile()
            v_ssql = "-- saiu : " & bc_dt_hoje() & " " & VB.Format(Date.Now, "HH:mm")
            FileOpen(v_arquivo_num, g_problema_endereco, OpenMode.Append)
            PrintLine(v_arquivo_num, v_ssql)
            FileClose(v_arquivo_num)
        End If

    End Function

    ''' <summary>
    ''' Executes one command on objConn and reports the outcome only through g_fg_sql. A SELECT
    ''' opens a static cursor (client-side when g_base is "mysql") and is returned open. Other
    ''' commands run through Open with optimistic locking and then come back as Nothing. Callers
    ''' must therefore test g_fg_sql, not the returned value.
    ''' </summary>
    Public Function fg_sql_exec(ByVal ss_ssql) As ADODB.Recordset
        Dim v_recordset As New ADODB.Recordset

        On Error GoTo saida

        If UCase(Mid(Trim(ss_ssql), 1, 6)) = "SELECT" Then
            v_recordset.ActiveConnection = objConn
            If g_base = "mysql" Then v_recordset.CursorLocation = adUseClient
            v_recordset.CursorType = adOpenStatic
            v_recordset.Open((ss_ssql))

            fg_sql_exec = v_recordset
            g_fg_sql = "sim"

            On Error GoTo 0
            Exit Function
        End If
        v_recordset.LockType = adLockOptimistic
        v_recordset.Open(ss_ssql, objConn)

        fg_sql_exec = v_recordset
        ' For a non-SELECT, the result is cancelled and dropped after it has run, so nothing is
        ' left open on the connection.
        v_recordset.Cancel()
        v_recordset = Nothing
        fg_sql_exec.Cancel()
        fg_sql_exec = Nothing

        g_fg_sql = "sim"

        On Error GoTo 0
        Exit Function
saida:
        ' Any error in either branch lands here. The text stored, such as "-2147467259 - ...", is
        ' what fg_sql compares and logs.
        g_fg_sql = Err.Number & " - " & Err.Description
        On Error GoTo 0
        Exit Function

    End Function

    ''' <summary>
    ''' A screen point with x and y coordinates; PCURSORINFO uses it for the cursor position.
    ''' </summary>
    Public Structure POINTAPI
        Dim x As Long
        Dim y As Long
    End Structure
    ''' <summary>
    ''' The members follow the order of the Win32 CURSORINFO fields: structure size, flags, cursor
    ''' handle and screen position.
    ''' </summary>
    Public Structure PCURSORINFO
        Dim cbSize As Long
        Dim flags As Long
        Dim hCursor As Long
        Dim ptScreenPos As POINTAPI
    End Structure



    Public Class App1

        ''' <summary>
        ''' Returns the shared g_path_aplicacao.
        ''' </summary>
        Public Function Path() As String
            Return g_path_aplicacao
        End Function

        Public Function Title() As String
            Return "Sistema de PontoW"
        End Function
    End Class

    ''' <summary>
    ''' A rectangle given by its left, top, right and bottom edges.
    ''' </summary>
    Public Structure RECT
        Dim Left As Long
        Dim Top As Long
        Dim Right As Long
        Dim Bottom As Long
    End Structure
End Module
