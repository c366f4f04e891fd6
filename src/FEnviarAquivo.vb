''' <summary>
''' Uploads files from this form to a remote server using the shared g_ftp_username and
''' g_ftp_password. One path reads a local list file and uploads each file named on its marked
''' lines, then either enables the e-mail button or ends the program. Another path empties that list
''' and overwrites the remote copy. When field 2 of g_envia_banco is "mdb", the load handler shows a
''' second panel whose button copies and compresses a database file through c:\temp1 and c:\temp2
''' and uploads the zip. Runtime errors in the upload handlers show a message through ProcG_Msg and
''' end the application.
''' </summary>
Public Class FEnviarAquivo

    Private Sub cmd_enviar_arquivos_Click(sender As Object, e As EventArgs) Handles cmd_enviar_arquivos.Click

        ' proc_midalix either returns (after a Yes answer or its early exit) or ends the
        ' application, so the next line runs only in the first case.
        proc_midalix()
        cmd_enviar_arquivos.Enabled = False

    End Sub

    ''' <summary>
    ''' Uploads every file listed in "Boleto Internet\proc_midalix.txt" under the current
    ''' directory. Any error, including a missing list file, reaches erro_, which shows a message
    ''' and ends the application.
    ''' </summary>
    Private Sub proc_midalix()

        ' On one fixed calendar day the method returns at once, without reading or uploading
        ' anything.
        If Date.Today = CDate("02/09/2016") Then
            Exit Sub
        End If

        'VERIFICA SE EXISTE ARQUIVO, SE NAO, INDICA ERRO E FINALIZA
        Dim msg As String
        Dim linha As String
        Dim pasta As String
        Dim sf As String
        Dim x As Integer
        Dim y As String
        Dim q As Integer

        q = 0

        ' From here any runtime error, including a missing list file or a failed upload, jumps to
        ' erro_. q counts the files actually uploaded.
        On Error GoTo erro_

        Dim nome_arquivo As String = "proc_midalix.txt"

        pasta = System.Environment.CurrentDirectory & "\Boleto Internet\"
        pasta = pasta & nome_arquivo

        If Date.Today = CDate("03/10/2016") Then
        End If

        linha = My.Computer.FileSystem.ReadAllText(pasta)

        Dim msg_arquivo As String

        x = 1
        ' x is the line index, starting at 1. The loop stops at the first index for which piece
        ' returns an empty string, so nothing after that point is processed.
        While piece(linha, x, Chr(13) & Chr(10)) <> ""

            'PEGANDO DADOS DE CADA LINHA
            'exec_arquivo_01_01|PG2016_ISSQN.zip|ARQUIVO_BOLETO|c:\midalix\BOLETO_INTERNET\BOLETOS_ISSQN.PDF

            sf = piece(linha, x, Chr(13) & Chr(10))
            ' y keeps the raw line, so the error message can show the whole entry after sf has
            ' been cut down.
            y = sf

            ' Only lines whose first 16 characters are exactly "[exec_arquivo_00" are uploaded.
            ' Other lines just advance x.
            If Mid(sf, 1, 16) = "[exec_arquivo_00" Then
                ' The second "|#"-separated field of the line becomes the local path of the file
                ' to upload.
                sf = piece(sf, 2, "|#")

                ' The remote name is the part of the local path after "Internet\", appended to the
                ' remote folder g_ftp_boleto_pasta.
                msg_arquivo = piece(sf, 2, "Internet\")
                msg_arquivo = g_ftp_boleto_pasta & msg_arquivo

                lab_enviando.Text = sf

                ' The upload blocks until it finishes. An exception here goes to erro_ and ends
                ' the program, leaving later entries unsent.
                My.Computer.Network.UploadFile(sf, msg_arquivo, g_ftp_username, g_ftp_password)

                q = q + 1
                lab_qtd.Text = q
                Application.DoEvents()
            End If
            x = x + 1

        End While

        sf = "Deseja enviar os e-mail para os Clientes Agora ? "
        If g_usuario <> "" Then
            sf = g_usuario & ", " & sf
        End If

        ' x is reused for the MsgBox result. Yes enables the e-mail button and returns, while No
        ' and Cancel both end the application.
        x = MsgBox(sf, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Enviar Arquivos para Internet")

        If x = vbYes Then
            cmd_enviar_email.Enabled = True
            Exit Sub
        Else
            End
        End If

' Reached only through On Error. If reading the list file fails, sf and y are still unset.
erro_:
        msg = "Aten  o! Erro ao enviar o Arquivo: " & vbCr
        msg = msg & "Endere o: " & sf

        msg = msg & "C digo do Erro: " & Err.Number & "-" & Err.Description

        msg = msg & vbCr & vbCr & y

        ProcG_Msg(msg)

        End

        Resume Next

    End Sub

    Private Sub FEnviarAquivo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The form gets a fixed size and is centred on the primary screen: with a 1920-pixel-wide
        ' screen, Left = (1920 - 760) / 2 = 580.
        Me.Height = 337
        Me.Width = 760

        Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
        Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2


        GroupBox1.Left = 10
        GroupBox1.Top = 0
        GroupBox1.Visible = True

        GroupBox2.Visible = False

        cmd_enviar_email.Enabled = False

        ' When field 2 of g_envia_banco is "mdb", the database panel replaces the list panel in
        ' the same place and shows field 3 as the source file.
        If piece(g_envia_banco, 2, "|") = "mdb" Then
            GroupBox1.Visible = False

            GroupBox2.Left = 10
            GroupBox2.Top = 0
            GroupBox2.Visible = True

            lab_endereco.Text = "Endereço do Arquivo: " & piece(g_envia_banco, 3, "|")

        End If

    End Sub


    Private Sub cmd_enviar_email_Click(sender As Object, e As EventArgs) Handles cmd_enviar_email.Click
        Dim s As String
        s = g_navegador
        s = s & " "
        ' The command line is the browser from g_navegador, a space, then the page URL on
        ' g_site_midalix. Only another Yes in proc_midalix re-enables this button.
        s = s & g_site_midalix & "/rec/SISNFe_proc.asp"
        Shell(s, vbMaximizedFocus)
        cmd_enviar_email.Enabled = False

    End Sub

    ''' <summary>
    ''' Empties the list file "Boleto Internet\proc_midalix.txt" that proc_midalix reads, and then
    ''' overwrites the remote copy with it. PrintLine leaves a single line break in the file.
    ''' </summary>
    Private Sub cmd_limpar_arquivo_Click(sender As Object, e As EventArgs) Handles cmd_limpar_arquivo.Click

        On Error GoTo err_

        lab_mensagem.Text = "Mensagem: Aguarde..."

        Dim pasta As String
        Dim arq_nome As String
        Dim sf As String
        Dim arquivo As Integer

        arq_nome = "proc_midalix.txt"

        pasta = System.Environment.CurrentDirectory & "\Boleto Internet\" & arq_nome


        ' FreeFile supplies an unused file number. Output mode creates the file, or truncates an
        ' existing one, before the single empty PrintLine.
        arquivo = FreeFile()
        FileOpen(arquivo, pasta, OpenMode.Output)
        PrintLine(arquivo, "")
        FileClose(arquivo)

        fg_espera(1)
        fg_espera(1)
        fg_espera(1)

        Dim msg_arquivo As String
        msg_arquivo = g_ftp_boleto_pasta & arq_nome
        Application.DoEvents()
        ' The emptied local file replaces the remote list of the same name under
        ' g_ftp_boleto_pasta.
        My.Computer.Network.UploadFile(pasta, msg_arquivo, g_ftp_username, g_ftp_password)

        lab_mensagem.Text = "Mensagem:"
        sf = "O arquivo que contem o nome dos Boletos: " & arq_nome & vbCr & vbCr

        sf = sf & "Foi Limpo: Na maquina local e no Site"

        ProcG_Msg(sf)

        Exit Sub

' Any failure while truncating or uploading lands here. The message names only the list file, and
' End then closes the application.
err_:
        sf = "Aten  o! Erro ao enviar o Arquivo: " & vbCr
        sf = sf & "Endere o: " & arq_nome


        sf = sf & "C digo do Erro: " & Err.Number & "-" & Err.Description


        ProcG_Msg(sf)

        End

    End Sub


    Private Sub cmd_enviar_mdb_Click(sender As Object, e As EventArgs) Handles cmd_enviar_mdb.Click

        On Error GoTo err_

        lab_msg_envia.Text = "Mensagem: Enviando o arquivo. Aguarde..."

        Dim msg_arquivo As String
        Dim msg As String

        Dim orig As String
        Dim arquivo As String
        Dim destino As String
        Dim arquivo_nome As String

        ' Field 3 of g_envia_banco is the source database path, and field 4 is the remote file
        ' name.
        arquivo = piece(g_envia_banco, 3, "|")

        arquivo_nome = piece(g_envia_banco, 4, "|")
        msg_arquivo = arquivo_nome

        ' Full paths, so that under Mono (MONO_IOMAP) the drive-letter folders are mapped as well.
        Dim temp1 As String = IO.Path.GetFullPath("c:\temp1")
        Dim temp2 As String = IO.Path.GetFullPath("c:\temp2")

        '-----------------------------------------------------------------------------------
        'Verificando e criando os temporarios 1 e 2
        '-----------------------------------------------------------------------------------
        ' Criando temp 1
        Arq_cria_pasta(temp1)
        ' Each Arq_ helper reports failure through the shared g_erro. The message is shown and
        ' cleared so later checks start clean, and the handler stops before the next step.
        If g_erro <> "" Then
            MsgBox(g_erro, vbExclamation)
            g_erro = ""
            Exit Sub
        End If

        ' Criando temp 2
        Arq_cria_pasta(temp2)
        If g_erro <> "" Then
            MsgBox(g_erro, vbExclamation)
            g_erro = ""
            Exit Sub
        End If

        '-----------------------------------------------------------------------------------
        ' Excluindo arquivo temporario com o nome de sisfor.mdb
        '-----------------------------------------------------------------------------------
        Arq_excluir_arquivo(temp2 & "\sisfor.mdb")
        ' Removing the previous run's sisfor.mdb here, and a.zip below, keeps leftover files out
        ' of this run's copy and archive.
        If g_erro <> "" Then
            MsgBox(g_erro, vbExclamation)
            g_erro = ""
            Exit Sub
        End If

        ' Excluindo arquivo temporario com o nome de a.zip
        Arq_excluir_arquivo(temp1 & "\a.zip")
        If g_erro <> "" Then
            MsgBox(g_erro, vbExclamation)
            g_erro = ""
            Exit Sub
        End If
        '-----------------------------------------------------------------------------------

        '-----------------------------------------------------------------------------------
        ' Copiando o arquivo com o nome sisfor.mdb
        '-----------------------------------------------------------------------------------
        Arq_copia_de_pasta_para_pasta(piece(g_envia_banco, 3, "|"), temp2 & "\sisfor.mdb")
        ' Whatever the source file is called, its copy in temp2 is always named sisfor.mdb.
        If g_erro <> "" Then
            MsgBox(g_erro, vbExclamation)
            g_erro = ""
            Exit Sub
        End If
        Application.DoEvents()
        '-----------------------------------------------------------------------------------

        ' Compactando
        Arq_compactar(temp2, temp1 & "\a.zip")
        ' The archive is written into temp1 rather than temp2, which keeps the output out of the
        ' folder passed for compression.
        If g_erro <> "" Then
            MsgBox(g_erro, vbExclamation)
            g_erro = ""
            Exit Sub
        End If

        ' Enviando para o site
        destino = g_ftp_envia_arquivo & arquivo_nome
        ' The server file takes its name from field 4, not from a.zip. After a successful upload,
        ' SISFOR.exe is started again from g_path and this program ends.
        My.Computer.Network.UploadFile(temp1 & "\a.zip", destino, g_ftp_username, g_ftp_password)
        Application.DoEvents()

        MsgBox("Arquivo Enviado  Clique [OK] para voltar ao SISFOR")
        Shell(g_path & "SISFOR.exe ", vbNormalFocus)
        End

        '-----------------------------------------------------------------------------------
err_:
        ' The message shows the source path from field 3 before End closes the application.
        msg = "Atenção! Erro ao enviar o Arquivo: " & vbCr
        msg = msg & "Endere o: " & arquivo


        msg = msg & "C digo do Erro: " & Err.Number & "-" & Err.Description

        msg = msg & vbCr & vbCr & orig

        ProcG_Msg(msg)

        End

        Resume Next

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Starts SISFOR.exe from g_path with the stored g_command arguments, then ends this
        ' program.
        Shell(g_path & "SISFOR.exe " & g_command, vbNormalFocus)
        End

    End Sub

    Public Sub UpdateZipFile()

        Dim pathToZipFile As String = "c:\temp\a.zip"
        Dim fileToAdd As String = "c:\temp"
        'file to add
        Dim nome_arquivo As String = "D:\_zclientes\sisfor.mdb"

        ' Opening in Update mode creates c:\temp\a.zip when it is missing. Disposing it at once
        ' leaves a valid archive for the stream below.
        System.IO.Compression.ZipFile.Open(pathToZipFile, System.IO.Compression.ZipArchiveMode.Update).Dispose()

        pathToZipFile = "C:\temp\a.zip"


        Dim fileToAddy As String

        fileToAddy = piece(g_envia_banco, 3, "|")


        Dim objReader

        objReader = New System.IO.FileStream(pathToZipFile, System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite)

        Dim archive = New System.IO.Compression.ZipArchive(objReader, System.IO.Compression.ZipArchiveMode.Update)
        ' The file named by field 3 of g_envia_banco is stored in the archive under the entry name
        ' "newfile.txt", whatever its real name.
        System.IO.Compression.ZipFileExtensions.CreateEntryFromFile(archive, fileToAddy, "newfile.txt")
        ' The archive is disposed before the stream is closed, because disposing is what writes
        ' the updated entries into the stream.
        archive.Dispose()
        objReader.Close()

    End Sub

    Public Sub ListarArquivosFTP(ByVal ftpUrl As String, ByVal userName As String, ByVal password As String)
        Dim request As System.Net.FtpWebRequest = Nothing
        Dim response As System.Net.FtpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim s As String

        Try
            'Cria uma requisição FTP usando o objeto FtpWebRequest
            request = DirectCast(System.Net.FtpWebRequest.Create(New Uri(ftpUrl)), System.Net.FtpWebRequest)

            'Muda o método de acesso do diretório com o método NLST. Se quiser um objeto com atributos para cada arquivo muda o método para LIST
            request.Method = System.Net.WebRequestMethods.Ftp.ListDirectory

            'setando as credenciais do diretório
            request.Credentials = New System.Net.NetworkCredential(userName, password)

            'melhorando as configurações do http
            request.KeepAlive = False
            ' KeepAlive False closes the control connection after this single request. Passive
            ' mode has the client open the data connection.
            request.UseBinary = True
            request.UsePassive = True

            'pega a resposta do servidor FTP
            response = DirectCast(request.GetResponse, System.Net.FtpWebResponse)

            'pega a saída da resposta em um stream
            Dim responseStream As System.IO.Stream = response.GetResponseStream

            'Lê a stream de saída pela StreamReader
            reader = New System.IO.StreamReader(responseStream)

            'faz um loop por cada arquivo e junta os nomes
            While Not reader.EndOfStream
                Dim name As String = reader.ReadLine
                ' s starts as Nothing, and & treats that as an empty string. Each name is followed
                ' by CrLf.
                s = s & name & vbCrLf
            End While
            ' The names are only shown in a message box, and nothing is returned to the caller.
            MsgBox("sx=" & s)

        Catch e As Exception
            'trata a exceção aqui
            Console.WriteLine("Erro: " & e.Message)
        Finally
            'fecha o reader e também a response
            If (Not (reader Is Nothing)) Then
                ' Runs whether or not the listing succeeded. Errors are only written to the
                ' console.
                reader.Close()
            End If
            If (Not (response Is Nothing)) Then
                response.Close()
            End If
        End Try
    End Sub

End Class
