' Wraps file-system tasks and reads and writes rows of the tb_parametro table. The file helpers
' report failure without raising it. Most of them return an empty string and leave a readable
' message in the shared g_erro, with g_suporte appended, while the file-open helper returns its
' message directly. The parameter routines build SQL text, hand it to fg_sql and double single
' quotes in the string values they send. param moves a block of per-user slots between the table
' and t, while um_parm_rec, um_parm_set and um_parm_exc read, upsert and delete one row keyed by
' group, name, type and sequence.
Imports System.IO
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Partial Module Module1

    'os parms


    Function Arq_abrir_arquivo_open(ByVal p_acao, ByVal p_endereco, ByVal p_FreeFile)


        ' Any runtime error jumps to xError, which turns it into a message; success is signalled
        ' by the empty return value set next.
        On Error GoTo xError

        Arq_abrir_arquivo_open = ""

        'append é usado para colocar mais regs no final, mas não serve para criar

        If p_acao = "Append" Then


            ' Only in this routine is the number closed before reopening; elsewhere an
            ' already-open p_FreeFile reaches FileOpen and ends in the error handler.
            If g_rotina = "Interface com os Coletores" Then
                'estou usando para setar o file pointer para o fim
                'estou fechando para usar a funcão EOF
                FileClose(p_FreeFile)
            End If

            ' Append mode would create a missing file, so existence is first checked through
            ' Arq_dir and a missing file is reported instead of created.
            If Arq_dir(p_endereco) <> "" Then
                FileOpen(p_FreeFile, p_endereco, Microsoft.VisualBasic.OpenMode.Append)
            Else
                Arq_abrir_arquivo_open = "Arquivo não existe"
            End If

        End If

        If p_acao = "Input" Then
            If Arq_dir(p_endereco) <> "" Then
                FileOpen(p_FreeFile, p_endereco, OpenMode.Input)

                ' A file that is empty from the start is reopened for Output, which leaves the
                ' number writable instead of readable; the caller gets no signal that the mode
                ' changed.
                If EOF(p_FreeFile) Then
                    FileClose(p_FreeFile)
                    FileOpen(p_FreeFile, p_endereco, OpenMode.Output)
                End If

            Else
                Arq_abrir_arquivo_open = "Arquivo não existe"
            End If

        End If

        ' Output creates the file or truncates an existing one, with no existence check.
        If p_acao = "Output" Then
            FileOpen(p_FreeFile, p_endereco, OpenMode.Output)
        End If

        ' Unlike plain Input, this opens without the existence check and without the empty-file
        ' switch; a missing file raises error 53 and comes back as the not-found message.
        If p_acao = "Input Access Read" Then

            FileOpen(p_FreeFile, p_endereco, OpenMode.Input)

        End If



        Exit Function

xError:
        ' The codes are the standard runtime ones: 53 file not found, 55 file already open, 70
        ' permission denied, 75 path/file access error and 76 path not found; any other error is
        ' returned as number-description plus the path.
        FileClose(p_FreeFile)
        If Err.Number = 53 Then
            Return "Arquivo não existe"
        ElseIf Err.Number = 55 Then
            Return "O arquivo já foi aberto por outro processo!" & Chr(13) & p_endereco

        ElseIf Err.Number = 70 Then
            Return "Permissão Negada ou esta sendo usado por outro Usuário." & Chr(13) & p_endereco

        ElseIf Err.Number = 75 Then
            Return "Pasta/Arquivo impossivel acessar." & Chr(13) & p_endereco

        ElseIf Err.Number = 76 Then
            Return "Pasta não existe ou não encontrada." & Chr(13) & p_endereco
        Else
            Return Err.Number & "-" & Err.Description & Chr(13) & p_endereco
        End If

    End Function

    ''' <summary>
    ''' Returns an empty string in every case, so callers must check g_erro. It is cleared first and
    ''' filled only when the copy throws, for example when the destination already exists, since
    ''' CopyFile is called without overwrite.
    ''' </summary>
    Function Arq_copia_de_pasta_para_pasta(ByVal p_path_arq_origem As String, ByVal p_path_arq_destino As String)
        Arq_copia_de_pasta_para_pasta = ""
        g_erro = ""
        Try
            My.Computer.FileSystem.CopyFile(p_path_arq_origem, p_path_arq_destino)
        Catch ex As Exception
            g_erro = "Erro ao Copiar o Arquivo: " & ex.Message & Chr(13) & Chr(13)
            g_erro = g_erro & "Arquivo Origem: " & p_path_arq_origem & Chr(13) & Chr(13)
            g_erro = g_erro & "Arquivo Destno: " & p_path_arq_destino & Chr(13) & Chr(13)
            g_erro = g_erro & "Entre em contato com:" & Chr(13)
            g_erro = g_erro & g_suporte
        End Try
    End Function


    ''' <summary>
    ''' Returns the file's last write time, not its creation time.
    ''' </summary>
    Function Arq_data_que_foi_criado(ByVal p_path_arq As String)
        ' Get a FileInfo object for the specified file path.
        Dim info As FileInfo = My.Computer.FileSystem.GetFileInfo(p_path_arq)

        ' Return the timestamp for when the file was last updated.
        Return info.LastWriteTime
    End Function


    Function Arq_descompactar(ByVal p_path As String, p_arquivo As String, ByVal p_arq_destino As String)

        ' Paths are joined by plain concatenation, so p_path must already end with a separator:
        ' p_path D:\in\ and p_arquivo lote.zip give D:\in\lote.zip, extracted into D:\in\.
        Dim destFilePath As String = p_path & p_arq_destino
        Dim compressedFilePath As String = p_path & p_arquivo
        Dim extractTo As String = p_path


        Arq_descompactar = ""
        g_erro = ""
        Try
            ' Extraction throws if an entry would overwrite an existing file; the message goes
            ' into g_erro and the function still returns an empty string.
            System.IO.Compression.ZipFile.ExtractToDirectory(compressedFilePath, extractTo)
        Catch ex As Exception
            g_erro = "Erro ao Descompactar o Arquivo: " & ex.Message & Chr(13) & Chr(13)
            g_erro = g_erro & "Arquivo: " & compressedFilePath & "  Destino: " & extractTo & Chr(13) & Chr(13)
            g_erro = g_erro & "Entre em contato com:" & Chr(13)
            g_erro = g_erro & g_suporte
        End Try
    End Function

    Function Arq_compactar(ByVal p_path_e_arquivo_origem As String, ByVal p_path_e_arquivo_destino As String)

        Arq_compactar = ""
        g_erro = ""
        Try
            ' The source is a folder whose contents are zipped without the folder itself as a root
            ' entry; the call throws, filling g_erro, if the target zip already exists.
            System.IO.Compression.ZipFile.CreateFromDirectory(p_path_e_arquivo_origem, p_path_e_arquivo_destino, IO.Compression.CompressionLevel.Optimal, False)
        Catch ex As Exception
            g_erro = "Erro ao Compactar o Arquivo: " & ex.Message & Chr(13) & Chr(13)
            g_erro = g_erro & "Arquivo: " & p_path_e_arquivo_origem & Chr(13) & Chr(13)
            g_erro = g_erro & "Entre em contato com:" & Chr(13)
            g_erro = g_erro & g_suporte
        End Try
    End Function

    Function Arq_excluir_arquivo(ByVal p_pasta_e_arquivo)
        Arq_excluir_arquivo = ""
        g_erro = ""
        Try
            ' A missing file is not an error: nothing is deleted and g_erro stays empty.
            If System.IO.File.Exists(p_pasta_e_arquivo) = True Then
                System.IO.File.Delete(p_pasta_e_arquivo)
            End If
        Catch ex As Exception
            g_erro = "Erro ao Excluir Arquivo: " & ex.Message & Chr(13) & Chr(13)
            g_erro = g_erro & "Arquivo: " & p_pasta_e_arquivo & Chr(13) & Chr(13)
            g_erro = g_erro & "Entre em contato com:" & Chr(13)
            g_erro = g_erro & g_suporte
        End Try
    End Function
    ''' <summary>
    ''' With p_opcao "1" this only checks, leaving "Pasta não Existe" in g_erro when the folder is
    ''' absent; with any other value it tries to create the folder and clears g_erro on success.
    ''' </summary>
    Sub Arq_cria_pasta(ByVal p_nome_da_pasta, ByVal p_opcao)

        g_erro = ""

        If My.Computer.FileSystem.DirectoryExists(p_nome_da_pasta) Then
            Dim di As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(p_nome_da_pasta)
        Else
            g_erro = "Pasta não Existe"
            If p_opcao = "1" Then Exit Sub
            On Error GoTo xError
            ' CreateDirectory also creates missing parent folders; a failure jumps to xError and
            ' leaves number - description in g_erro.
            My.Computer.FileSystem.CreateDirectory(p_nome_da_pasta)
            g_erro = ""
            Exit Sub
xError:
            g_erro = Err.Number & " - " & Err.Description
            If g_erro = "75 - Path/File access error" Then
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns what Dir finds for the path, or an empty string when nothing matches, the path is
    ''' empty or null, or Dir raises an error; the open helper uses a non-empty result as its
    ''' existence test.
    ''' </summary>
    Function Arq_dir(ByVal p_endereco)

        Arq_dir = ""
        g_erro = ""

        If f_Null(p_endereco) = "" Then Exit Function

        On Error GoTo xError

        Return Dir(p_endereco)

        Exit Function
xError:
        g_erro = Err.Number & "-" & Err.Description
        ' Only error 52 gets a Portuguese text; any other error keeps the runtime description.
        If g_erro = "52-Bad file name or number" Then
            g_erro = "52-Nome do arquivo ou pasta incorreto"
        End If
        On Error GoTo 0

        Arq_dir = ""

    End Function

    ''' <summary>
    ''' Creates the folder with MkDir. Error 75 is treated as success, and any other error leaves a
    ''' full message with g_suporte in g_erro.
    ''' </summary>
    Sub Arq_cria_pasta(ByVal p_nome_da_pasta)
        g_erro = ""
        On Error GoTo xError
        If My.Computer.FileSystem.DirectoryExists(p_nome_da_pasta) Then
        Else
            MkDir(p_nome_da_pasta)
        End If

        Exit Sub

xError:
        g_erro = Err.Number & " - " & Err.Description
        If g_erro = "75 - Path/File access error" Then
            g_erro = ""
        Else
            g_erro = "Erro ao Excluir Arquivo: " & Err.Number & " - " & Err.Description & Chr(13) & Chr(13)
            g_erro = g_erro & "Arquivo: " & p_nome_da_pasta & Chr(13) & Chr(13)
            g_erro = g_erro & "Entre em contato com:" & Chr(13)
            g_erro = g_erro & g_suporte
        End If


    End Sub


    ''' <summary>
    ''' Waits p_temp seconds while still pumping window messages through DoEvents, so the UI keeps
    ''' responding; fractions work, since p_temp 0.5 gives 500 ms past the start tick. The loop
    ''' keeps the CPU busy for the whole wait.
    ''' </summary>
    Sub fg_espera(ByVal p_temp)

        Dim i As Long
        i = GetTickCount

        Do While i + (p_temp * 1000) > GetTickCount
            Application.DoEvents()
        Loop

    End Sub

    ''' <summary>
    ''' Selects a ComboBox item by value and always returns an empty string.
    ''' </summary>
    Public Function F_Cbo_acha(ByVal Objeto As ComboBox, ByVal selecionar As Object)
        Dim p As Integer

        F_Cbo_acha = ""

        ' An empty or null value selects the first item, or clears the selection when the list is
        ' empty.
        If f_Null(selecionar) = "" Then
            If Objeto.Items.Count > 0 Then
                Objeto.SelectedIndex = 0
            Else
                Objeto.SelectedIndex = -1
            End If
            Exit Function
        End If
        'acha o pais selecionado
        For p = 0 To Objeto.Items.Count - 1
            ' The first equal item wins; if none matches, the current selection is left as it was.
            If Objeto.Items(p) = selecionar Then
                Objeto.SelectedIndex = p
                Exit Function
            End If
        Next

    End Function



    ''' <summary>
    ''' With x "r" this loads slots 0 to 64 of t from the rows stored under group _parm for the
    ''' current user with type 0; with x "w" it saves selected slots back to the table.
    ''' </summary>
    Sub param(ByVal x)
        Dim w, w1 As ADODB.Recordset
        Dim sql, ssql As String
        Dim i As Integer
        ' Bound of the slot range: sequences 0 to l_qtd, that is 65 slots, are read and written.
        Dim l_qtd As Integer = 64

        'Estou carregando os parmetros do usário

        If x = "r" Then

            sql = "         select  tb_ccustog_nome    ,"
            sql = sql & "          tb_parametro_nome  ,"
            sql = sql & "          tb_parametro_tipo  ,"
            sql = sql & "          tb_parametro_seq   ,"
            sql = sql & "          tb_parametro_opcao ,"
            sql = sql & "          tb_parametro_ativo  "
            sql = sql & "    from  tb_parametro        "
            sql = sql & "   where  tb_ccustog_nome    = '" & "_parm" & "'"
            sql = sql & "     and  tb_parametro_nome  = '" & Replace(g_usuario, "'", "''") & "'"
            sql = sql & "     and  tb_parametro_tipo  = 0 "
            sql = sql & "     and  tb_parametro_seq   <  " & l_qtd + 1

            w = fg_sql(sql, "Modulo 1 : param ")

            ' All slots are cleared first, so a slot with no row, or with an empty option, reads
            ' as an empty string.
            For i = 0 To l_qtd
                t(i) = ""
            Next

            Do While w.EOF = False

                If f_Null(w.Fields("tb_parametro_opcao").Value) <> "" Then
                    If f_Null(w.Fields("tb_parametro_seq").Value) <> "" Then
                        ' The sequence is checked again before it is used as an index, so rows
                        ' past slot 64 never reach t.
                        If f_Null(w.Fields("tb_parametro_seq").Value) < l_qtd + 1 Then
                            t(w.Fields("tb_parametro_seq").Value) = w.Fields("tb_parametro_opcao").Value
                        End If
                    End If
                End If

                w.MoveNext()
            Loop

            w.Close()
            w = Nothing


            Exit Sub

        End If

        ' Estou salvando os parmetros do usário

        If x = "w" Then
            If t(2) = "" Then
                i = i
            End If
        End If
        For i = 0 To l_qtd

            ' A slot is saved only when xx contains its number between commas. With xx ",2,12,"
            ' slots 2 and 12 are written, and slot 1 is not, because ",1," does not occur.
            If InStr(1, xx, "," & i & ",") > 0 Or x = "r" Then


                sql = "         select  tb_ccustog_nome    ,"
                sql = sql & "          tb_parametro_nome  ,"
                sql = sql & "          tb_parametro_tipo  ,"
                sql = sql & "          tb_parametro_seq   ,"
                sql = sql & "          tb_parametro_opcao ,"
                sql = sql & "          tb_parametro_ativo  "
                sql = sql & "    from  tb_parametro        "
                sql = sql & "   where  tb_ccustog_nome    = '" & "_parm" & "'"
                sql = sql & "     and  tb_parametro_nome  = '" & Replace(g_usuario, "'", "''") & "'"
                sql = sql & "     and  tb_parametro_tipo  = 0"
                sql = sql & "     and  tb_parametro_seq   = " & i

                w = fg_sql(sql, "Modulo 1 : param ")

                ' recuperando
                If x = "r" Then
                    t(i) = ""
                    If w.EOF = False Then
                        If f_Null(w.Fields("tb_parametro_opcao").Value) <> "" Then
                            t(i) = w.Fields("tb_parametro_opcao").Value
                        Else
                            t(i) = ""
                        End If
                    End If
                End If
                ' ATUALIZANDO
                If x = "w" Then
                    ' When no row exists for this slot it is inserted as active; otherwise the
                    ' existing row is updated and set active again.
                    If w.EOF = True Then

                        sql = "insert into tb_parametro ( "
                        sql = sql & " tb_ccustog_nome         ,"
                        sql = sql & " tb_parametro_nome       ,"
                        sql = sql & " tb_parametro_tipo       ,"
                        sql = sql & " tb_parametro_seq        ,"
                        sql = sql & " tb_parametro_opcao      ,"
                        sql = sql & " tb_parametro_ativo      )"
                        sql = sql & " values ("
                        ' Appending an empty string turns a Nothing slot into text before quotes
                        ' are doubled.
                        ssql = "'" & "_parm" & "','" & Replace(g_usuario, "'", "''") & "',0," & i & ",'" & Replace(t(i) & "", "'", "''") & "','1'"
                        sql = sql & ssql
                        sql = sql & ")"
                        w1 = fg_sql(sql, "  ")

                    Else

                        sql = "        update tb_parametro set "
                        sql = sql & "         tb_parametro_opcao ='" & Replace(t(i) & "", "'", "''") & "', "
                        sql = sql & "         tb_parametro_ativo = '1'"
                        sql = sql & "   where tb_ccustog_nome   = '" & "_parm" & "'"
                        sql = sql & "     and tb_parametro_nome = '" & Replace(g_usuario, "'", "''") & "'"
                        sql = sql & "     and tb_parametro_tipo = 0"
                        sql = sql & "     and tb_parametro_seq  = " & i

                        w1 = fg_sql(sql, "  ")

                    End If

                End If

                w.Close()
                w = Nothing

            End If


        Next

    End Sub
    ''' <summary>
    ''' Deletes the one row that matches group, name, type and sequence, and returns an empty
    ''' string; p_func is not used. Val turns non-numeric type or sequence text into 0, so "abc"
    ''' targets sequence 0.
    ''' </summary>
    Function um_parm_exc(ByVal p_tipo As String, ByVal p_seq As String, Optional ByVal p_func As String = "", Optional ByVal p_gccusto As String = "", Optional ByVal p_parm_nome As String = "") As String

        um_parm_exc = ""

        Dim w As ADODB.Recordset
        Dim sql, ssql As String
        Dim i As Integer
        Dim l_gccusto, l_parm_nome As String
        Dim l_func As String

        sql = "   delete from   tb_parametro "
        sql = sql & "   where  tb_ccustog_nome   = '" & Replace(p_gccusto, "'", "''") & "'"
        sql = sql & "     and  tb_parametro_nome = '" & Replace(p_parm_nome, "'", "''") & "'"
        sql = sql & "     and  tb_parametro_tipo = " & Val(p_tipo)
        sql = sql & "     and  tb_parametro_seq  = " & Val(p_seq)

        w = fg_sql(sql, "Excluir Parametro: " & p_parm_nome & " um_parm_exc")

        Return um_parm_exc

    End Function

    ''' <summary>
    ''' Reads one option value. Either p_func alone names an employee whose group and parameter name
    ''' are looked up, or p_gccusto and p_parm_nome are given directly. Returns an empty string when
    ''' no row matches.
    ''' </summary>
    Function um_parm_rec(ByVal p_tipo As String, ByVal p_seq As String, Optional ByVal p_func As String = "", Optional ByVal p_gccusto As String = "", Optional ByVal p_parm_nome As String = "") As String


        um_parm_rec = ""
        Dim w As ADODB.Recordset
        Dim sql, ssql As String
        Dim i As Integer
        Dim l_gccusto, l_parm_nome As String
        Dim l_func As String

        l_func = f_Null(p_func)
        l_gccusto = p_gccusto
        l_parm_nome = p_parm_nome

        ' With nothing to identify the row, six message boxes numbered 0 to 5 are shown and an
        ' empty string is returned.
        If l_func = "" And l_gccusto = "" And l_parm_nome = "" Then
            For i = 0 To 5
                MsgBox("Erro na funcão do sistema um_parm_rec(funcionário) msg:" & i)
            Next
            Exit Function
        End If

        ' Without an employee, both group and name are required.
        If l_func = "" And (l_gccusto = "" Or l_parm_nome = "") Then
            For i = 0 To 5
                MsgBox("Erro na funcão do sistema um_parm_rec(grupo) msg:" & i)
            Next
            Exit Function
        End If

        ' The employee lookup runs only when both group and name are empty; if p_func comes with
        ' just one of them, the query uses that one and an empty other.
        If l_gccusto = "" And l_parm_nome = "" Then

            sql = "         select  tb_ccustog_nome   , "
            sql = sql & "          tb_parametro_nome   "
            sql = sql & "    from  tb_funcionario      "
            sql = sql & "   where  tb_funcionario_codigo = " & Val(l_func) & ""

            w = fg_sql(sql, "modulo1:  um_parm_rec func=" & l_func & " ")

            sql = ""

            If w.EOF = True Then
                MsgBox("Erro na funcão do sistema um_parm_rec recupera funcionário=" & l_func)
                w.Close()
                ' An unknown employee code shows a message and skips straight to the return,
                ' giving an empty string.
                GoTo x999
            End If

            l_gccusto = w.Fields("tb_ccustog_nome").Value
            l_parm_nome = w.Fields("tb_parametro_nome").Value

            w.Close()
            w = Nothing

        End If

        sql = "         select  tb_parametro_opcao"
        sql = sql & "    from  tb_parametro "
        sql = sql & "   where  tb_ccustog_nome   = '" & Replace(l_gccusto, "'", "''") & "'"
        sql = sql & "     and  tb_parametro_nome = '" & Replace(l_parm_nome, "'", "''") & "'"
        sql = sql & "     and  tb_parametro_tipo = " & Val(p_tipo)
        sql = sql & "     and  tb_parametro_seq  = " & Val(p_seq)

        ' The value "so para *main*" changes only the label passed to fg_sql, not the query.
        If l_func <> "so para *main*" Then
            w = fg_sql(sql, "form load parametro")
        Else
            w = fg_sql(sql, l_func & " select um_parm_rec")
        End If

        If w.EOF = False Then
            um_parm_rec = f_Null(w.Fields("tb_parametro_opcao").Value)
        Else
            um_parm_rec = ""
        End If
        w.Close()
        w = Nothing
x999:
        Return um_parm_rec

    End Function

    ''' <summary>
    ''' Inserts or updates one row and returns an empty string. The name is cut to 40 characters and
    ''' the content to 100 before they are stored.
    ''' </summary>
    Function um_parm_set(ByVal p_tipo, ByVal p_seq, ByVal p_gccusto, ByVal p_parm_nome, ByVal p_conteudo)

        Dim w, w1 As ADODB.Recordset
        Dim sql As String, xrot As String
        Dim i As Integer

        xrot = "Modulo 1 : Atualiza um_parm_set"
        ' When set, g_passa_parametro replaces the label given to fg_sql for the write; it is
        ' cleared at the end, so it applies to one call only.
        If g_passa_parametro <> "" Then
            xrot = g_passa_parametro
        End If


        sql = "         select  tb_ccustog_nome    ,"
        sql = sql & "          tb_parametro_nome  ,"
        sql = sql & "          tb_parametro_tipo  ,"
        sql = sql & "          tb_parametro_seq   ,"
        sql = sql & "          tb_parametro_opcao ,"
        sql = sql & "          tb_parametro_ativo  "
        sql = sql & "    from  tb_parametro        "
        sql = sql & "   where  tb_ccustog_nome    = '" & Replace(p_gccusto, "'", "''") & "'"
        sql = sql & "     and  tb_parametro_nome  = '" & Replace(Mid(p_parm_nome, 1, 40), "'", "''") & "'"
        sql = sql & "     and  tb_parametro_tipo  = " & Val(p_tipo)
        sql = sql & "     and  tb_parametro_seq   = " & Val(p_seq)

        w = fg_sql(sql, "Modulo 1 : select um_parm_set")

        If w.EOF = True Then
            sql = "        insert into tb_parametro ( "
            sql = sql & "    tb_ccustog_nome    ,"
            sql = sql & "    tb_parametro_nome  ,"
            sql = sql & "    tb_parametro_tipo  ,"
            sql = sql & "    tb_parametro_seq   ,"
            sql = sql & "    tb_parametro_opcao  )"
            sql = sql & "    values ("
            sql = sql & "  '" & Replace(p_gccusto, "'", "''") & "', "
            sql = sql & "  '" & Replace(Mid(p_parm_nome, 1, 40), "'", "''") & "', "
            sql = sql & "  " & Val(p_tipo) & ", "
            sql = sql & "  " & Val(p_seq) & ", "
            sql = sql & "  '" & Replace(Mid(f_Null(p_conteudo), 1, 100), "'", "''") & "')"

            w1 = fg_sql(sql, xrot & "  ")

        Else

            ' The row is rewritten only if the new content differs from the stored one. The
            ' comparison uses the uncut content, so a value over 100 characters is written again
            ' on each call.
            If f_Null(p_conteudo) <> f_Null(w.Fields("tb_parametro_opcao").Value) Then

                sql = "        update tb_parametro set "
                sql = sql & "  tb_parametro_opcao = '" & Replace(Mid(f_Null(p_conteudo), 1, 100), "'", "''") & "' "
                sql = sql & "   where  tb_ccustog_nome    = '" & Replace(p_gccusto, "'", "''") & "'"
                sql = sql & "     and  tb_parametro_nome  = '" & Replace(Mid(p_parm_nome, 1, 40), "'", "''") & "'"
                sql = sql & "     and  tb_parametro_tipo  = " & Val(p_tipo)
                sql = sql & "     and  tb_parametro_seq   = " & Val(p_seq)

                w1 = fg_sql(sql, xrot & "  ")
            End If
        End If

        w.Close()
        w = Nothing

        um_parm_set = ""
        g_passa_parametro = ""

    End Function

End Module
