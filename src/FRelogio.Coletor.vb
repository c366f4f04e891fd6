' Connects to a time-clock collector through the rep object, then lists, adds and removes
' employees on it, and reads, writes and deletes their face photos. It also loads and saves photos
' in a Foto folder next to the database file. The button handlers do not call the device
' themselves. Each one puts a task name in the shared field w_mostrar_foto, calls cmd_salvar_Click
' synchronously and then sets the field back to "". The task must therefore be read during that
' call. The rep_20x functions return a status text for the caller to show. Most of them first
' require a non-empty rep.iDClassSession, which Conectar_Control_ID_Face sets up. Photos reach the
' device as JPEG bytes from PictureBox1 (rep_205) and come back through a MemoryStream into
' PictureBox1 (rep_204).
Imports Controlid
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Imaging

Partial Public Class FRelogio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the user, password and port onto rep, then connects and turns the numeric result into
    ''' a message. That message is shown in Label1 and is also the return value. Only codes 1, 22, 2
    ''' and 33 have messages. Any other code leaves w_msg as "", so the label reads "Status da
    ''' Conexão: " and the function returns an empty string.
    ''' </summary>
    Private Function Conectar_Control_ID_Face(ByVal p_ip As String, ByVal p_port As Integer, ByVal p_usuario As String, ByVal p_senha As String, ByVal p_nome_do_coletor As String) As String

        ' Any exception jumps to trata_erro. w_op_func is updated before each step so the error
        ' log can name the step that was running.
        On Error GoTo trata_erro

        Dim w_op_func As String
        Dim retorno_conectar As Integer
        Dim Id As String
        Dim w_desc_erro As String
        Dim log As String

        Dim w_lita_erro As Single
        Dim w_msg As String
        Dim w_cont_log As Integer


        Label1.Text = "Status da Conexão: Comunicação Iniciada Aguarde..."


        w_msg = ""
        ' The port is assigned while w_op_func still says "2 - Login Senha", so a failure setting
        ' the port is reported as step 2.
        w_op_func = "1 - Login Usuario"
        '----------------------------------------------------------------------------------------------
        rep.iDClassLogin = p_usuario

        '----------------------------------------------------------------------------------------------
        w_op_func = "2 - Login Senha"
        rep.iDClassPassword = p_senha

        '----------------------------------------------------------------------------------------------
        rep.iDClassPort = p_port

        '----------------------------------------------------------------------------------------------
        w_op_func = "3 - Conexao com REP"
        ' The IP, user, password and port are also passed directly here, besides being set on rep
        ' above. Only the integer result decides the message below.
        retorno_conectar = rep.iDClass_Conectar(p_ip, p_usuario, p_senha, p_port)
        Id = rep.iDClassSession

        If retorno_conectar = 1 Then
            w_msg = "Conexão realizada com sucesso"

        ElseIf retorno_conectar = 22 Then
            w_msg = "Chave de conexão inválida"

        ElseIf retorno_conectar = 2 Then
            w_msg = "Não foi possível efetuar conexão"

        ElseIf retorno_conectar = 33 Then
            ' For code 33, log is passed in with a starting text and GetLastLog may replace it.
            ' When the call returns False, the fixed text "Erro obtendo log!" is shown instead, so
            ' the message always carries something after the colon.
            w_lita_erro = 0
            log = "frontalface"

            If rep.GetLastLog(log) = False Then
                log = "Erro obtendo log!"
            End If

            w_msg = "Conexão não efetuada por motivo desconhecido: " & log

        End If


        Label1.Text = "Status da Conexão: " & w_msg

        Conectar_Control_ID_Face = w_msg

        If retorno_conectar <> 1 Then
            Exit Function
        End If

        Exit Function

' Writes a blank separator line and two lines through Listar, including the failed step. The
' return value then becomes the VB error number and description instead of a device message.
trata_erro:
        Listar("")
        Listar("Anteção! Erro na Comunicação com Coletor")
        Listar("Passo: " & w_op_func)
        Conectar_Control_ID_Face = "Número do erro: " & Err.Number & "   Descrição: " & Err.Description
        Exit Function

    End Function


    ''' <summary>
    ''' Adds the selected employee to the device. It stops if there is no session or if a read by
    ''' CPF already succeeds, which is treated as a duplicate. Otherwise it builds the user from the
    ''' pipe-separated record that rec_func returns for the code in txt_tb_funcionario_codigo and
    ''' calls GravarUsuario. The final value replaces p_cpf as the CPF that gets written.
    ''' </summary>
    Private Function rep_202(p_cpf)

        Dim w_session As String
        ' This read happens before On Error is set, so an exception from LerDataHora is not caught
        ' by trata_erro and reaches the caller.
        Dim w_time As String = rep.LerDataHora


        On Error GoTo trata_erro


        rep_202 = ""

        Dim result As Boolean
        Dim w_codigo As String
        ' p_cpf is untyped and is converted to Long here. Text that is not a number raises an
        ' error, which lands in trata_erro.
        Dim w_cpf As Long = p_cpf
        Dim w_name As String = ""
        Dim w_registration As Long
        Dim w_password As Integer
        Dim w_salt As String = ""
        Dim w_card_number As String = ""
        Dim w_card_clock As UInteger = 0.ToString


        Dim w_folder As String
        Dim w_template As String
        Dim w_tam_user As Integer
        Dim w_template_size As Integer
        Dim w_active As Boolean = "1"
        Dim w_admin_rep As UInteger = 1


        Dim w_lita_erro As Single
        Dim w_msg As String


        w_session = rep.iDClassSession
        If w_session = "" Then
            rep_202 = "Atenção! Erro:105 - Não existe Sessão logada com o Coletor"
            Exit Function
        End If

        ' A True result is taken to mean the CPF is already registered on the device, and nothing
        ' is written.
        result = rep.iDClassFacial_LerDadosUsuario(w_cpf, w_name, w_registration, w_password, w_salt, w_admin_rep, w_card_clock, w_active, w_tam_user)
        If result = True Then
            rep_202 = "Atenção! ERRO: Funcionário já está Gravado no Coletor."
            Exit Function
        End If


        '==================================================================================================================
        'Capturar o Funcionario
        w_codigo = rec_func(txt_tb_funcionario_codigo.Text)

        If w_codigo <> "" Then

            ' The CPF is field 4 of the record for the AFD2021 layout and field 3 otherwise.
            ' Example: "15|ANA SOUZA|x|12345678901" with AFD2021 gives CPF 12345678901, name "ANA
            ' SOUZA" and registration 15.
            If w_tipo_afd = "AFD2021" Then
                w_cpf = piece(w_codigo, 4, "|")
            Else
                w_cpf = piece(w_codigo, 3, "|")
            End If

            w_name = piece(w_codigo, 2, "|")
            w_registration = piece(w_codigo, 1, "|")
            w_password = 0

            ' A new user is sent with password 0, folder "0", template size 0 and active set to
            ' False.
            w_folder = 0
            w_template = ""
            w_tam_user = 0
            w_template_size = 0
            w_active = False

            result = rep.GravarUsuario(w_cpf, w_name, w_registration, w_password, w_salt, w_folder, w_template_size, w_active)
            If result = False Then
                rep_202 = "Atenção! Não foi Gravado Funcionário no Coletor."
                Exit Function
            End If

        End If

        rep_202 = "Funcionário Gravado no Coletor...OK"
        Exit Function
' Any runtime error above becomes a status text with the VB error number and description.
trata_erro:
        rep_202 = "Atenção! Ocorreu Erro: " & Err.Number & "   Descrição: " & Err.Description

    End Function

    ''' <summary>
    ''' Fills list_dado_usuario with every user the device returns, one tab-separated row each. The
    ''' rows are added after whatever the list already holds. The sort handlers depend on this row
    ''' layout: field 1 is the CPF and field 2 is the name. On success the function returns "". The
    ''' warning is returned only when no row was added.
    ''' </summary>
    Private Function rep_203()

        Dim retorno As String
        Dim result As Boolean


        Dim w_cpf_monitor As String
        Dim w_id_monitor As String
        Dim w_nome_monitor As String

        Dim w_card_monitor As String

        Dim w_cpf As Long
        Dim w_name As String
        Dim w_registration As Long
        Dim w_password As Integer
        Dim w_salt As String
        Dim w_card_number As String
        Dim w_card_clock As UInteger

        Dim w_folder As String
        Dim w_template As String
        Dim w_tam_user As Integer
        Dim w_template_size As Integer
        Dim w_active As Boolean
        Dim w_existe As Boolean
        Dim w_admin_rep As UInteger

        Dim log As String
        Dim w_achou As String


        ' Slots 0 to 100, so 101 strings. The same array is passed to both read calls.
        Dim w_rep_ctr_usr_cartao_array(100) As String   '----- Array de Cartoes desde 22-01-2016 ----------

        On Error GoTo trata_erro

        rep_203 = ""

        '-----------------------------------------------------
        '         Inicializar Variáveis
        '                   de Retornos

        w_cpf = 0
        w_name = ""
        w_registration = 0
        w_password = 0
        w_salt = ""
        w_card_number = ""
        w_card_clock = 0
        w_active = 0
        w_admin_rep = 0


        w_nome_monitor = ""
        log = ""
        w_achou = ""

        '-----------------------------------------------------


        retorno = rep.iDClassSession
        If retorno = "" Then
            retorno = "Atenção! Erro:105 - Não existe Sessão logada com o Coletor"
            rep_203 = retorno
            Exit Function
        End If


        ' The result of this first read is not checked. The loop below overwrites result before
        ' testing it.
        result = rep.iDClass_LerDadosUsuario(w_cpf, w_name, w_registration, w_password, w_salt, w_admin_rep, w_card_clock, w_existe, w_rep_ctr_usr_cartao_array)
        While True

            ' Each True result adds one row. The loop ends only when this read returns False or an
            ' error jumps to trata_erro.
            result = rep.iDClass_LerUsuario671(w_cpf, w_name, w_registration, w_password, w_salt, w_admin_rep, w_card_clock, w_existe, w_rep_ctr_usr_cartao_array)


            If result = False Then Exit While


            w_cpf_monitor = w_cpf
            w_nome_monitor = w_name
            w_id_monitor = w_registration

            ' Row layout: CPF, tab, 4 spaces, name, tab, 21 spaces, registration, tab, 20 spaces,
            ' card number. w_card_number is never filled here, so the last column is empty. The
            ' sort handlers Trim each field, so the padding does not affect the order.
            list_dado_usuario.Items.Add(w_cpf_monitor & vbTab & Space(4) & w_nome_monitor & vbTab & Space(21) & w_id_monitor & vbTab & Space(20) & w_card_number)

            log = rep.LastLog
            result = rep.GetLastLog(log)

            ' Marks that at least one row was added, so the "not found" warning below is skipped.
            w_achou = "sim"
        End While

        If w_achou = "" Then
            rep_203 = "Atenção! Não emcontrado nenhum Funcionário."
            Exit Function
        End If


        Exit Function
trata_erro:
        rep_203 = "Atenção! Ocorreu Erro: " & Err.Number & "   Descrição: " & Err.Description

    End Function

    ''' <summary>
    ''' Sorts the list rows by the name field and rows with the same name prefix keep their order.
    ''' It copies the rows into an array, sorts them with an exchange sort and reloads the list. The
    ''' first empty slot marks the end of the data, so an empty row in the list cuts off everything
    ''' after it. The list must hold at most 5000 rows. More than 5001 overflow the copy loop, and
    ''' exactly 5001 push the inner scan one past the last slot. There is no error handler, so such
    ''' errors reach the caller. The handler runs on both check and uncheck.
    ''' </summary>
    Private Sub chk_ordena_por_nome_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ordena_por_nome.CheckedChanged


        Dim w_conteudo_1 As String
        Dim w_conteudo_2 As String
        Dim w_conteudo As String
        Dim i As Integer
        Dim z As Integer

        Dim w_indice As Integer
        Dim ve_array(5000) As String

        If list_dado_usuario.Items.Count = 0 Then
            ProcG_Msg("Atenção! Erro:106 - Não existe Dados")
            Exit Sub
        End If


        '-----------------------------------------------------------
        'Selecionando Elementos do list-box no Array
        '-----------------------------------------------------------
        For i = 0 To list_dado_usuario.Items.Count - 1
            ve_array(i) = list_dado_usuario.Items(i)
        Next


        '-----------------------------------------------------------
        'Ordenando o Array Por Ordem Alfabética Com "Nome" do cpf
        '-----------------------------------------------------------

        w_conteudo = ""
        w_conteudo_1 = ""
        w_conteudo_2 = ""
        i = 0
        z = 0

        ' Each row i is compared, letter by letter, with the rows after it. After a swap the scan
        ' goes on with the row now at i, so row i ends up the smallest.
        Do While ve_array(i) <> ""
            ' Names are compared by character code with Asc, so the order is case-sensitive and
            ' every uppercase letter sorts before any lowercase one.
            w_conteudo_1 = Trim(piece(ve_array(i), 2, Chr(9)))
            z = i + 1
            Do While ve_array(z) <> ""
                w_conteudo_2 = Trim(piece(ve_array(z), 2, Chr(9)))

                w_indice = 1
                ' The letter scan stops when either name runs out, with no swap. So "ANA" and
                ' "ANABELA" stay in the order they arrived. Example: "BRUNO" against "ANA" gives
                ' 66 > 65 at the first letter, so the rows swap.
                Do While Mid(w_conteudo_1, w_indice, 1) <> "" And Mid(w_conteudo_2, w_indice, 1) <> ""
                    If Asc(Mid(w_conteudo_1, w_indice, 1)) > Asc(Mid(w_conteudo_2, w_indice, 1)) Then
                        w_conteudo = ve_array(i)
                        ve_array(i) = ve_array(z)
                        ve_array(z) = w_conteudo
                        w_indice = 0
                        Exit Do
                    End If
                    If Asc(Mid(w_conteudo_1, w_indice, 1)) < Asc(Mid(w_conteudo_2, w_indice, 1)) Then Exit Do
                    w_indice = w_indice + 1
                Loop
                If w_indice = 0 Then w_conteudo_1 = w_conteudo_2
                z = z + 1
            Loop
            i = i + 1
        Loop

        ' The list is cleared and refilled from the array up to its first empty slot.
        list_dado_usuario.Items.Clear()

        '-----------------------------------------------------------
        'Selecionando Elementos do Array no list-box
        '-----------------------------------------------------------

        i = 0
        Do While ve_array(i) <> ""
            list_dado_usuario.Items.Add(ve_array(i))
            i = i + 1
        Loop


    End Sub

    ''' <summary>
    ''' Sorts the rows by the CPF field, compared as numbers. It uses the same array copy, the same
    ''' 5000-row limit and the same reload as the name sort. Example: 300, 100, 200. With i = 0, 300
    ''' &gt; 100 swaps to get 100, 300, 200, and 100 &lt; 200 keeps it. With i = 1, 300 &gt; 200
    ''' swaps to get 100, 200, 300.
    ''' </summary>
    Private Sub chk_ordena_por_cpf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ordena_por_cpf.CheckedChanged

        Dim w_conteudo_1 As String
        Dim w_conteudo_2 As String
        Dim w_conteudo As String
        Dim i As Integer
        Dim z As Integer

        Dim w_indice As Integer
        Dim ve_array(5000) As String

        If chk_ordena_por_cpf.Checked = False Then
        End If

        If list_dado_usuario.Items.Count = 0 Then
            ProcG_Msg("Atenção! Erro:106 - Não existe Dados")
            Exit Sub
        End If

        '-----------------------------------------------------------
        'Selecionando Elementos do list-box no Array
        '-----------------------------------------------------------
        For i = 0 To list_dado_usuario.Items.Count - 1
            ve_array(i) = list_dado_usuario.Items(i)
        Next


        '-----------------------------------------------------------
        'Ordenando o Array Por Ordem Crescente Com "CPF" do cpf
        '-----------------------------------------------------------

        w_conteudo = ""
        w_conteudo_1 = ""
        w_conteudo_2 = ""
        i = 0
        z = 0
        Do While ve_array(i) <> ""
            w_conteudo_1 = Trim(piece(ve_array(i), 1, Chr(9)))
            z = i + 1
            w_indice = 1
            Do While ve_array(z) <> ""
                w_conteudo_2 = Trim(piece(ve_array(z), 1, Chr(9)))
                ' Val reads the leading digits of the CPF text, so the order is numeric: "9" sorts
                ' before "10". After a swap the scan goes on with the row now at i.
                If Val(w_conteudo_1) > Val(w_conteudo_2) Then
                    w_conteudo = ve_array(i)
                    ve_array(i) = ve_array(z)
                    ve_array(z) = w_conteudo
                    ' Keeps w_conteudo_1 equal to the CPF now at row i, so the later comparisons
                    ' in the scan use the smaller value.
                    w_conteudo_1 = w_conteudo_2
                End If
                If w_indice = 0 Then Exit Do
                z = z + 1
            Loop
            i = i + 1
        Loop


        list_dado_usuario.Items.Clear()

        '-----------------------------------------------------------
        'Ordenando Elementos do Array no list-box
        '-----------------------------------------------------------

        i = 0
        Do While ve_array(i) <> ""
            list_dado_usuario.Items.Add(ve_array(i))
            i = i + 1
        Loop


    End Sub

    ''' <summary>
    ''' Builds the photo path from g_ender_nome_db by dropping the part after its last "\". Example:
    ''' "C:\Dados\ponto.mdb" with code 15 gives "C:\Dados\Foto\sisfoto_15.jpg". If the path has no
    ''' "\", InStr returns 0 and the whole string is kept. An empty result from Arq_dir is treated
    ''' as the file not existing.
    ''' </summary>
    Private Sub cmd_foto_pasta_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_foto_pasta_foto.Click

        If txt_tb_funcionario_codigo.Text = "" Then
            ProcG_Msg("Atenção! Selecione um Funcionário")
            Exit Sub
        End If

        Dim w_arquivo As String
        Dim w_cmd As String

        w_arquivo = Mid(g_ender_nome_db, 1, Len(g_ender_nome_db) - InStr(1, StrReverse(g_ender_nome_db), "\")) & "\Foto\sisfoto_" & txt_tb_funcionario_codigo.Text & ".jpg"
        w_cmd = Arq_dir(w_arquivo)

        If w_cmd = "" Then
            w_cmd = "Atenção! Não existe Arquivo de Foto Endereço:" & vbCr & vbCr
            w_cmd = w_cmd & w_arquivo

            ProcG_Msg(w_cmd)
            Exit Sub
        End If


        ' ImageLocation does not go through Mono's MONO_IOMAP: the path goes with "/".
        PictureBox1.ImageLocation = Replace(w_arquivo, "\", "/")
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        ' Lets pending window messages run, such as repainting the picture box, before the handler
        ' returns.
        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Saves the image in PictureBox1 to the same Foto path that cmd_foto_pasta_foto_Click reads.
    ''' It refuses when the box has no image. If the file already exists, it writes only when
    ''' FuncG_Msg returns vbYes.
    ''' </summary>
    Private Sub cmd_grava_pasta_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_grava_pasta_foto.Click


        If txt_tb_funcionario_codigo.Text = "" Then
            ProcG_Msg("Atenção! Selecione um Funcionário")
            Exit Sub
        End If

        Dim w_ret As String
        Dim w_arquivo As String

        If PictureBox1.Image Is Nothing Then
            w_arquivo = "Atenção! Não existe Foto a ser Gravada."
            ProcG_Msg(w_arquivo)
            Exit Sub
        End If

        w_arquivo = Mid(g_ender_nome_db, 1, Len(g_ender_nome_db) - InStr(1, StrReverse(g_ender_nome_db), "\")) & "\Foto\sisfoto_" & txt_tb_funcionario_codigo.Text & ".jpg"
        w_ret = Arq_dir(w_arquivo)

        If w_ret <> "" Then

            w_ret = "Atenção! Ja Existe Foto para esse Código (na pasta Foto)" & vbCr & vbCr
            w_ret = w_ret & "Deseja sobrepor ?" & vbCr & vbCr
            w_ret = w_ret & "Emdereço: " & w_arquivo

            If FuncG_Msg(w_ret) <> vbYes Then
                Exit Sub
            End If

        End If


        ' Image.Save(path) without an ImageFormat writes the image's own raw format, so the file
        ' may not be JPEG despite the .jpg name.
        ' Image.Save does not go through Mono's MONO_IOMAP: the path goes with "/".
        PictureBox1.Image.Save(Replace(w_arquivo, "\", "/"))

    End Sub

    ''' <summary>
    ''' The device work runs inside cmd_salvar_Click while w_mostrar_foto holds the task name. The
    ''' field is cleared right afterwards, so no later call sees a stale task.
    ''' </summary>
    Private Sub cmd_ler_do_coletor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_ler_do_coletor.Click

        If txt_tb_funcionario_codigo.Text = "" Then
            ProcG_Msg("Atenção! Selecione um Funcionário")
            Exit Sub
        End If

        w_mostrar_foto = "Ler Foto do Coletor"
        cmd_salvar_Click(cmd_salvar, EventArgs.Empty)
        w_mostrar_foto = ""
    End Sub

    ''' <summary>
    ''' Only the two listed combo texts set a task. For any other text, w_mostrar_foto keeps its
    ''' previous value, normally "" after the other handlers reset it, and cmd_salvar_Click still
    ''' runs.
    ''' </summary>
    Private Sub cmd_ini_processar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_ini_processar.Click

        If cbo_funcao_coletor.Text = "Foto do Coletor para Pasta Foto" Then
            w_mostrar_foto = "Foto do Coletor para Pasta Foto"
        End If

        If cbo_funcao_coletor.Text = "Foto da Pasta Foto para Coletor" Then
            w_mostrar_foto = "Foto da Pasta Foto para Coletor"
        End If

        cmd_salvar_Click(cmd_salvar, EventArgs.Empty)
        w_mostrar_foto = ""
    End Sub

    ''' <summary>
    ''' Reads the employee's photo from the device into PictureBox1. It needs a session, a user
    ''' found by CPF and a successful image read, in that order, and each failure returns its own
    ''' warning.
    ''' </summary>
    Private Function rep_204(p_cpf)


        Dim w_session As String


        On Error GoTo trata_erro

        w_session = rep.iDClassSession
        If w_session = "" Then
            rep_204 = "Atenção! Erro:105 - Não existe Sessão logada com o Coletor"
            Exit Function
        End If

        Dim retorno As String
        Dim result As Boolean

        Dim w_cpf As Long
        Dim w_name As String
        Dim w_registration As Long
        Dim w_password As Integer
        Dim w_salt As String
        Dim w_card_number As String
        Dim w_card_clock As UInteger

        Dim w_folder As String
        Dim w_template As String
        Dim w_tam_user As Integer
        Dim w_template_size As Integer
        Dim w_active As Boolean = 1
        Dim w_existe As Boolean
        Dim w_admin_rep As UInteger = 1


        Dim w_image_file As Byte() = Nothing
        Dim w_image_1 As Byte()

        Dim w_arquivo

        w_cpf = p_cpf

        w_arquivo = ""
        w_card_number = ""
        w_admin_rep = 1
        w_existe = 0

        w_cpf = p_cpf

        result = rep.iDClassFacial_LerDadosUsuario(w_cpf, w_name, w_registration, w_password, w_salt, w_admin_rep, w_card_clock, w_existe, w_tam_user)
        retorno = result
        If retorno = False Then
            rep_204 = "Atenção! Não encontrado Funcionário no Coletor."
            Exit Function
        End If


        result = rep.iDClassFacial_ResgatarImagem(w_cpf, w_image_file, w_existe)
        retorno = result
        If retorno = "False" Then
            rep_204 = "Atenção! O Nro. de CPF nao tem foto no Coletor." & vbCr & vbCr & "CPF: " & txt_tb_funcionario_cpf.Text
            Exit Function
        End If

        'Alimentar a variavel,  Foto, com o valor retornado pelo monitor

        Dim stmImage As Stream = New MemoryStream
        stmImage.Position = 0
        ' The stream is sized to the byte count and filled. It is then rewound to 0, because
        ' FromStream reads from the current position and would find nothing at the end. If the
        ' read left w_image_file as Nothing, .Length raises an error that goes to trata_erro.
        stmImage = New MemoryStream(w_image_file.Length)
        stmImage.Write(w_image_file, 0, w_image_file.Length)
        stmImage.Position = 0


        ' The stream is not closed, because an image from Image.FromStream needs its stream to
        ' stay open for as long as the image is used.
        PictureBox1.Image = Image.FromStream(stmImage)
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage

        rep_204 = "Foto Lida do Coletor...OK"
        Exit Function
trata_erro:
        rep_204 = "Atenção! Ocorreu Erro: " & Err.Number & "   Descrição: " & Err.Description

    End Function

    Private Sub cmd_grava_coletor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_grava_coletor.Click

        If txt_tb_funcionario_codigo.Text = "" Then
            ProcG_Msg("Atenção! Selecione um Funcionário")
            Exit Sub
        End If

        w_mostrar_foto = "Grava Foto no Coletor"
        cmd_salvar_Click(cmd_salvar, EventArgs.Empty)
        w_mostrar_foto = ""
    End Sub

    ''' <summary>
    ''' Asks for confirmation before handing the "Remover Foto do Coletor" task to cmd_salvar_Click.
    ''' </summary>
    Private Sub cmd_remover_foto_coletor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_remover_foto_coletor.Click

        If txt_tb_funcionario_codigo.Text = "" Then
            ProcG_Msg("Atenção! Selecione um Funcionário")
            Exit Sub
        End If

        If FuncG_Msg("Deseja Remover a Foto do Coletor ?") <> vbYes Then
            Exit Sub
        End If

        w_mostrar_foto = "Remover Foto do Coletor"
        cmd_salvar_Click(cmd_salvar, EventArgs.Empty)
        w_mostrar_foto = ""
    End Sub

    ''' <summary>
    ''' Same confirmation pattern as above, for removing the whole employee from the device.
    ''' </summary>
    Private Sub cmd_remover_funcionario_coletor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_remover_funcionario_coletor.Click

        If txt_tb_funcionario_codigo.Text = "" Then
            ProcG_Msg("Atenção! Selecione um Funcionário")
            Exit Sub
        End If

        If FuncG_Msg("Deseja Remover o Funcionário do Coletor ?") <> vbYes Then
            Exit Sub
        End If

        w_mostrar_foto = "Remover Funcionario do Coletor"
        cmd_salvar_Click(cmd_salvar, EventArgs.Empty)
        w_mostrar_foto = ""
    End Sub

    Private Function rep_205(p_cpf)

        Dim retorno As String
        Dim result As Boolean

        Dim w_cpf As Long
        Dim w_name As String
        Dim w_registration As Long
        Dim w_password As Integer
        Dim w_salt As String
        Dim w_card_number As String
        Dim w_card_clock As UInteger

        Dim w_folder As String
        Dim w_template As String
        Dim w_tam_user As Integer
        Dim w_template_size As Integer
        Dim w_active As Boolean
        Dim w_existe As Boolean
        Dim w_admin_rep As UInteger

        Dim w_inf_memo As String = ""

        Dim w_query_imagem As Boolean = False

        Dim w_image_file As Byte() = Nothing

        Dim log As String


        w_cpf = p_cpf

        result = rep.iDClassFacial_ResgatarImagem(w_cpf, w_image_file, w_query_imagem)
        retorno = result
        ' The flag w_query_imagem, not the call's return value, decides whether a photo already
        ' exists. If it is True, nothing is sent.
        If w_query_imagem = True Then
            rep_205 = "Atenção! Já existe Foto para esse Funcionário no Coletor."
            Exit Function
        End If

        Dim bmp As Bitmap

        Dim stm As MemoryStream = New MemoryStream
        stm.Position = 0
        ' Encoding to ImageFormat.Jpeg makes the bytes JPEG whatever format the picture was loaded
        ' from.
        PictureBox1.Image.Save(stm, ImageFormat.Jpeg)


        ' Converte a imagem para Bytes
        Dim Img_byte() As Byte = stm.ToArray

        ' w_inf_memo is passed to the call, and its text is appended to the failure message.
        retorno = rep.iDClassFacial_CadastrarImagem(w_cpf, Img_byte, 1, w_inf_memo, False)
        If retorno = False Then
            rep_205 = "Atenção! Não foi possível gravar a Foto no Coletor." & vbCr & vbCr
            rep_205 = rep_205 & "Erro: " & w_inf_memo
            Exit Function
        End If

        rep_205 = "Foto foi Gravada no Coletor...OK"
        log = rep.LastLog
        retorno = rep.GetLastLog(log)

    End Function

    ''' <summary>
    ''' Removes the employee's photo from the device. Unlike rep_205, it checks the return value of
    ''' ResgatarImagem rather than the w_query_imagem flag, and it does not check the session first.
    ''' Removal is attempted only after that read succeeds.
    ''' </summary>
    Private Function rep_206(p_cpf)

        Dim retorno As String
        Dim result As Boolean

        Dim w_cpf As Long
        Dim w_name As String
        Dim w_registration As Long
        Dim w_password As Integer
        Dim w_salt As String
        Dim w_card_number As String
        Dim w_card_clock As UInteger

        Dim w_folder As String
        Dim w_template As String
        Dim w_tam_user As Integer
        Dim w_template_size As Integer
        Dim w_active As Boolean
        Dim w_existe As Boolean
        Dim w_admin_rep As UInteger

        Dim w_inf_memo As String

        Dim w_query_imagem As Boolean

        Dim w_image_file As Byte()

        Dim log As String

        w_cpf = p_cpf

        On Error GoTo trata_erro

        ' Verificar se existe foto para esse Funcionário no Coletor
        result = rep.iDClassFacial_ResgatarImagem(w_cpf, w_image_file, w_query_imagem)
        retorno = result
        If retorno = False Then
            rep_206 = "Atenção! Não encontrada a Foto a ser Removida no Coletor."
            Exit Function
        End If

        ' Se existir packuse para remover
        result = rep.iDClassFacial_RemoverImagem(w_cpf)
        retorno = result
        If retorno = False Then
            rep_206 = "Atenção! Não foi Remover a Foto no Coletor."
            Exit Function
        End If

        rep_206 = "Foto Removida do Coletor...OK"

        log = rep.LastLog
        result = rep.GetLastLog(log)
        Exit Function
trata_erro:
        rep_206 = "Atenção! Ocorreu Erro: " & Err.Number & "   Descrição: " & Err.Description

    End Function

    ''' <summary>
    ''' Removes the employee from the device, but only after a read by CPF succeeds. w_card_clock
    ''' starts at 1, is passed through the read and is then handed to RemoverUsuario. Here
    ''' w_admin_rep is a Boolean, so 1 converts to True.
    ''' </summary>
    Private Function rep_207(p_cpf)

        Dim retorno As String
        Dim result As Boolean

        Dim w_cpf As Long
        Dim w_name As String = ""
        Dim w_registration As Long
        Dim w_password As Integer
        Dim w_salt As String = ""
        Dim w_card_number As String
        Dim w_card_clock As UInteger = 1

        Dim w_folder As String
        Dim w_template As String
        Dim w_tam_user As Integer
        Dim w_template_size As Integer
        Dim w_active As Boolean = 0
        Dim w_existe As Boolean
        Dim w_admin_rep As Boolean = 1

        Dim w_inf_memo As String

        Dim log As String


        w_cpf = p_cpf

        On Error GoTo trata_erro

        ' Verificar se existe esse Funcionário no Coletor
        result = rep.iDClassFacial_LerDadosUsuario(w_cpf, w_name, w_registration, w_password, w_salt, w_admin_rep, w_card_clock, w_existe, w_tam_user)
        retorno = result
        If retorno = False Then
            rep_207 = "Atenção! Não encontrado Funcionário a ser Removido do Coletor."
            Exit Function
        End If

        ' Resets w_cpf from p_cpf so the removal targets the CPF that was asked for, whatever the
        ' read left in the variable.
        w_cpf = p_cpf

        result = rep.RemoverUsuario(w_cpf, w_card_clock)
        retorno = result
        If retorno = False Then
            rep_207 = "Atenção! Funcionário não foi Removido do Coletor."
            Exit Function
        End If

        rep_207 = "Funcionário Removido do Coletor...OK"

        log = rep.LastLog
        result = rep.GetLastLog(log)
        Exit Function
trata_erro:
        rep_207 = "Atenção! Ocorreu Erro: " & Err.Number & "   Descrição: " & Err.Description

    End Function


    ''' <summary>
    ''' Unlike the other handlers, this one does not require an employee code before handing the
    ''' "Ver se esta no Coletor" task to cmd_salvar_Click.
    ''' </summary>
    Private Sub cmd_esta_no_coletor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_esta_no_coletor.Click

        w_mostrar_foto = "Ver se esta no Coletor"
        cmd_salvar_Click(cmd_salvar, EventArgs.Empty)
        w_mostrar_foto = ""
    End Sub

    Private Sub cmd_tirar_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_tirar_foto.Click

        If txt_tb_funcionario_codigo.Text = "" Then
            ProcG_Msg("Atenção! Selecione um Funcionário para Tirar uma Foto")
            txt_tb_funcionario_codigo.Focus()
            Exit Sub
        End If

        xx = txt_tb_funcionario_codigo.Text

        ' ShowDialog is modal. This handler waits here until frmcamera closes, and only then calls
        ' Focus.
        frmcamera.ShowDialog()

        frmcamera.Focus()


    End Sub


End Class
