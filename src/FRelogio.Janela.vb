Partial Public Class FRelogio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One function per frame; the two photo copies share frm_foto_coletor and are the texts that
    ''' cmd_ini_processar_Click tests.
    ''' </summary>
    Private Sub FRelogio_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim grupo As String

        ' The items are the frames' own captions, so cbo_funcao_coletor_SelectedIndexChanged and
        ' cmd_salvar_Click can compare the combo text with each frame's Text. A caption changed in
        ' the designer renames its function everywhere at once.
        cbo_funcao_coletor.Items.Add(frm_grava_funcionario_no_coletor.Text)
        cbo_funcao_coletor.Items.Add(frm_ler_dados_dos_funcionarios.Text)
        ' These two literals carry no frame caption. They must stay character for character equal
        ' to the texts tested in cmd_ini_processar_Click, cbo_funcao_coletor_SelectedIndexChanged
        ' and the Select Case of cmd_salvar_Click.
        cbo_funcao_coletor.Items.Add("Foto do Coletor para Pasta Foto")
        cbo_funcao_coletor.Items.Add("Foto da Pasta Foto para Coletor")
        cbo_funcao_coletor.Items.Add(frm_gravar_grupo_funcionarios_no_coletor.Text)
        cbo_funcao_coletor.Items.Add(frm_configuracoes_1.Text)

        ' g_ccustog_usuario holds the user's groups, each in single quotes, comma separated.
        For Each grupo In Split(g_ccustog_usuario, ",")
            ' Quotes are stripped, so "'Adm','Prod'" adds "Adm" and "Prod". A trailing comma gives
            ' an empty piece, which is skipped. The stripped name is later bound as
            ' tb_ccustog_nome in ver_se_esta_no_coletor.
            If grupo <> "" Then cbo_tb_usuarioccusto.Items.Add(Replace(grupo, "'", ""))
        Next

        ' The button images are kept so the MouseMove handlers below can swap cmd_salvar.Image
        ' between the closed and hover pictures.
        g_imagem_pasta_fechada = cmd_fechada.Image
        g_imagem_pasta_cima = cmd_cima.Image
        g_imagem_pasta_click = cmd_click.Image

        ' The frames take one place, below the function's combo and left of the status list.
        For Each quadro As GroupBox In {frm_grava_funcionario_no_coletor, frm_ler_dados_dos_funcionarios, frm_foto_coletor, frm_gravar_grupo_funcionarios_no_coletor, frm_configuracoes_1}
            ' Every frame gets the same point: x from Label1.Left and y eight pixels under the
            ' combo. Only visibility then tells them apart.
            quadro.Location = New Point(Label1.Left, cbo_funcao_coletor.Bottom + 8)
        Next

        ' The chosen clock's ID goes in txt_coletor, which the designer left under cbo_coletor.
        txt_coletor.BringToFront()
        txt_coletor_nome.Text = ""
        txt_tb_funcionario_nome.Text = ""
        ' Index 0 raises SelectedIndexChanged, which shows the first frame and hides the rest.
        ' This must follow the Items.Add calls, since index 0 of an empty combo throws.
        cbo_funcao_coletor.SelectedIndex = 0
    End Sub

    ''' <summary>The frames overlap in the designer: the chosen function's frame is the one shown.</summary>
    Private Sub cbo_funcao_coletor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_funcao_coletor.SelectedIndexChanged
        ' Each frame's Visible comes from its own comparison. Text that matches no item hides
        ' every frame.
        frm_grava_funcionario_no_coletor.Visible = (cbo_funcao_coletor.Text = frm_grava_funcionario_no_coletor.Text)
        frm_ler_dados_dos_funcionarios.Visible = (cbo_funcao_coletor.Text = frm_ler_dados_dos_funcionarios.Text)
        ' Both photo-copy functions show the same frame.
        frm_foto_coletor.Visible = (cbo_funcao_coletor.Text = "Foto do Coletor para Pasta Foto" Or cbo_funcao_coletor.Text = "Foto da Pasta Foto para Coletor")
        frm_gravar_grupo_funcionarios_no_coletor.Visible = (cbo_funcao_coletor.Text = frm_gravar_grupo_funcionarios_no_coletor.Text)
        frm_configuracoes_1.Visible = (cbo_funcao_coletor.Text = frm_configuracoes_1.Text)
    End Sub

    Private Sub cmd_salvar_MouseMove(sender As Object, e As MouseEventArgs) Handles cmd_salvar.MouseMove
        cmd_salvar.Image = g_imagem_pasta_cima
    End Sub

    Private Sub FRelogio_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        ' The form's MouseMove fires only over the form's bare surface. Leaving the button
        ' straight onto another control keeps the hover image.
        cmd_salvar.Image = g_imagem_pasta_fechada
    End Sub

    Private Sub FRelogio_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        End
    End Sub

    ''' <summary>A line of the status list.</summary>
    Private Sub Listar(ByVal p_texto As String)
        List1.Items.Add(p_texto)
        ' Selecting the last row scrolls List1 so the newest line stays in view.
        List1.SelectedIndex = List1.Items.Count - 1
    End Sub

    ''' <summary>Runs SQL whose "?" markers take p_valores in order.</summary>
    Private Function f_sql_parametros(ByVal p_sql As String, ByVal ParamArray p_valores() As Object) As ADODB.Recordset
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = objConn
        cmd.CommandText = p_sql
        For Each valor In p_valores
            ' Parameters are appended in p_valores order, so the first value binds to the first
            ' "?" and so on. The values are never spliced into the SQL text.
            cmd.Parameters.Append(cmd.CreateParameter("", , , , valor))
        Next
        ' The caller owns the returned recordset and closes it once read.
        Return cmd.Execute()
    End Function

    ''' <summary>The employee with this code: code, name, CPF and PIS.</summary>
    Private Function f_funcionario(ByVal p_codigo As String) As ADODB.Recordset
        ' Val turns the code into a number, so "0012" and "12" find the same employee and
        ' non-numeric text looks up code 0.
        Return f_sql_parametros("select tb_funcionario_codigo, tb_funcionario_nome, tb_funcionario_cpf, tb_funcionario_pis from tb_funcionario where tb_funcionario_codigo = ?", Val(p_codigo))
    End Function

    ''' <summary>
    ''' The employee's record as rep_202 reads it: code|name|CPF, or code|name|PIS|CPF for AFD2021;
    ''' "" when there is no such employee.
    ''' </summary>
    Private Function rec_func(ByVal p_codigo As String) As String
        Dim rs As ADODB.Recordset
        rec_func = ""
        rs = f_funcionario(p_codigo)
        If rs.EOF = False Then
            ' For code 12, name Ana, CPF 123 and PIS 456, this yields "12|Ana|123", or
            ' "12|Ana|456|123" for AFD2021.
            rec_func = rs.Fields("tb_funcionario_codigo").Value & "|" & f_Null(rs.Fields("tb_funcionario_nome").Value) & "|"
            ' Putting the PIS before the CPF moves the CPF to field 4, the field rep_202 reads for
            ' AFD2021.
            If w_tipo_afd = "AFD2021" Then rec_func = rec_func & f_Null(rs.Fields("tb_funcionario_pis").Value) & "|"
            rec_func = rec_func & f_Null(rs.Fields("tb_funcionario_cpf").Value)
        End If
        rs.Close()
    End Function

    ''' <summary>Connects to the chosen clock, with its tb_confrelogio settings, when there is no session.</summary>
    Private Sub conectar_coletor()
        Dim rs As ADODB.Recordset
        Dim w_config As String

        ' An open session is reused even if txt_coletor now names another clock. With no clock
        ' chosen nothing connects, and the rep_ functions then report error 105.
        If rep.iDClassSession <> "" Or txt_coletor.Text = "" Then Exit Sub
        rs = f_sql_parametros("select tb_confrelogio_config from tb_confrelogio where tb_confrelogio_codigo = ?", Val(txt_coletor.Text))
        If rs.EOF = False Then
            w_config = f_Null(rs.Fields("tb_confrelogio_config").Value)
            ' Config fields: 1 is the address, 2 the user, 3 the password and 5 the port, read
            ' with Val. The connection's status text goes to List1.
            Listar(Conectar_Control_ID_Face(piece(w_config, 1, "|"), Val(piece(w_config, 5, "|")), piece(w_config, 2, "|"), piece(w_config, 3, "|"), txt_coletor_nome.Text))
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' Runs what w_mostrar_foto names, as the buttons set it; with it empty, the function chosen in
    ''' cbo_funcao_coletor. The result goes to List1.
    ''' </summary>
    Private Sub cmd_salvar_Click(sender As Object, e As EventArgs) Handles cmd_salvar.Click
        Dim w_ret As String
        Dim w_cpf As String

        ' This handler also catches exceptions that escape the called functions, such as rep_205,
        ' which has no error trap of its own.
        On Error GoTo trata_erro

        w_ret = ""
        ' The connection is tried first, so any chosen operation runs on a logged session whenever
        ' a clock is selected.
        conectar_coletor()
        w_cpf = txt_tb_funcionario_cpf.Text

        Select Case w_mostrar_foto
            Case "Ler Foto do Coletor"
                w_ret = rep_204(w_cpf)
            Case "Grava Foto no Coletor"
                w_ret = rep_205(w_cpf)
            Case "Remover Foto do Coletor"
                w_ret = rep_206(w_cpf)
            Case "Remover Funcionario do Coletor"
                w_ret = rep_207(w_cpf)
            Case "Foto do Coletor para Pasta Foto", "Foto da Pasta Foto para Coletor"
                w_ret = copiar_fotos()
            Case "Ver se esta no Coletor"
                w_ret = ver_se_esta_no_coletor()
            ' With w_mostrar_foto empty, the photo-copy and configuration functions match no
            ' branch. w_ret stays "" and nothing is listed.
            Case ""
                If cbo_funcao_coletor.Text = frm_grava_funcionario_no_coletor.Text Then
                    If txt_tb_funcionario_codigo.Text = "" Then
                        w_ret = "Atenção! Selecione um Funcionário"
                    Else
                        w_ret = rep_202(w_cpf)
                    End If
                End If
                If cbo_funcao_coletor.Text = frm_ler_dados_dos_funcionarios.Text Then
                    ' rep_203 appends without clearing, so the list is emptied here and the count
                    ' below equals the rows just read.
                    list_dado_usuario.Items.Clear()
                    w_ret = rep_203()
                    If w_ret = "" Then w_ret = "Funcionários Lidos do Coletor: " & list_dado_usuario.Items.Count
                End If
                If cbo_funcao_coletor.Text = frm_gravar_grupo_funcionarios_no_coletor.Text Then w_ret = gravar_grupo()
        End Select

mostra:
        If w_ret <> "" Then
            Listar(w_ret)
            ' "Atenção!" is 8 characters, so any message with that prefix also pops up a box. All
            ' other messages go only to List1.
            If Mid(w_ret, 1, 8) = "Atenção!" Then ProcG_Msg(w_ret)
        End If
        Exit Sub
trata_erro:
        w_ret = "Atenção! Ocorreu Erro: " & Err.Number & "   Descrição: " & Err.Description
        ' Resume clears the error and continues at mostra, so an exception is listed and shown
        ' like any other failure.
        Resume mostra
    End Sub

    ''' <summary>
    ''' Over the company's employees with a CPF: clock to Foto folder (rep_204, then the photo is
    ''' saved) or Foto folder to clock (the file is shown, then rep_205).
    ''' </summary>
    Private Function copiar_fotos() As String
        Dim rs As ADODB.Recordset
        Dim w_lidas, w_gravadas As Integer
        Dim w_codigo, w_arquivo As String

        ' The "<> ''" test drops both empty and NULL CPFs. Ordering by code makes the progress
        ' labels advance in code order.
        rs = f_sql_parametros("select tb_funcionario_codigo, tb_funcionario_cpf from tb_funcionario where tb_empresa_codigo = ? and tb_funcionario_cpf <> '' order by tb_funcionario_codigo", g_empresa)
        Do While rs.EOF = False
            w_codigo = rs.Fields("tb_funcionario_codigo").Value
            w_arquivo = f_arquivo_foto(w_codigo)
            w_lidas = w_lidas + 1
            lab_codigo.Text = "Código..........: " & w_codigo
            ' The image is cleared each pass, so the test after rep_204 sees only this employee's
            ' photo. rep_204 sets an image only when the read succeeds.
            PictureBox1.Image = Nothing
            If w_mostrar_foto = "Foto do Coletor para Pasta Foto" Then
                ' rep_204's return text is ignored and success is judged by PictureBox1 alone. An
                ' existing file is overwritten without the prompt cmd_grava_pasta_foto_Click
                ' shows.
                rep_204(rs.Fields("tb_funcionario_cpf").Value)
                If PictureBox1.Image IsNot Nothing Then
                    PictureBox1.Image.Save(Replace(w_arquivo, "\", "/"))
                    w_gravadas = w_gravadas + 1
                End If
            ElseIf Arq_dir(w_arquivo) <> "" Then
                PictureBox1.Image = Image.FromFile(Replace(w_arquivo, "\", "/"))
                ' Only the exact success text counts. rep_205 refuses when the clock already has a
                ' photo, so those rows count as read but not written.
                If rep_205(rs.Fields("tb_funcionario_cpf").Value) = "Foto foi Gravada no Coletor...OK" Then w_gravadas = w_gravadas + 1
            End If
            lab_qtde_lidas.Text = "Qtde Lidas.....: " & w_lidas
            lab_gravadas.Text = "Qtde Gravadas: " & w_gravadas
            ' DoEvents repaints the labels during the loop and also lets other clicks run between
            ' employees.
            Application.DoEvents()
            rs.MoveNext()
        Loop
        rs.Close()
        ' For example: "Foto do Coletor para Pasta Foto: 10 lidas, 7 gravadas".
        copiar_fotos = w_mostrar_foto & ": " & w_lidas & " lidas, " & w_gravadas & " gravadas"
    End Function

    ''' <summary>
    ''' One row in list_gravar_grupo for each employee of the group chosen in cbo_tb_usuarioccusto,
    ''' under Label11's columns: clock, on the clock, photo on the clock, photo in the Foto folder,
    ''' code and name.
    ''' </summary>
    Private Function ver_se_esta_no_coletor() As String
        Dim rs As ADODB.Recordset
        Dim w_cpf As Long
        Dim w_nome As String = "", w_salt As String = ""
        Dim w_matricula As Long, w_senha As Integer, w_admin As UInteger, w_cartao As UInteger, w_tam As Integer
        Dim w_ativo, w_existe, w_esta As Boolean
        Dim w_foto As Byte() = Nothing

        If cbo_tb_usuarioccusto.Text = "" Then Return "Atenção! Selecione um Grupo de Funcionários"

        list_gravar_grupo.Items.Clear()
        rs = f_sql_parametros("select f.tb_funcionario_codigo, f.tb_funcionario_nome, f.tb_funcionario_cpf from tb_funcionario f, tb_ccustog g where g.tb_ccustog_nome = ? and f.tb_centrocusto_codigo = g.tb_centrocusto_codigo and f.tb_empresa_codigo = ? order by f.tb_funcionario_codigo", cbo_tb_usuarioccusto.Text, g_empresa)
        Do While rs.EOF = False
            ' An empty CPF becomes 0, which is then looked up on the clock like any other value.
            w_cpf = Val(f_Null(rs.Fields("tb_funcionario_cpf").Value))
            ' Presence comes from the read's return. Photo presence comes from the w_existe flag
            ' of ResgatarImagem, whose return is ignored.
            w_esta = rep.iDClassFacial_LerDadosUsuario(w_cpf, w_nome, w_matricula, w_senha, w_salt, w_admin, w_cartao, w_ativo, w_tam)
            rep.iDClassFacial_ResgatarImagem(w_cpf, w_foto, w_existe)
            ' Fields are tab separated, for example "3, Sim, Não, Sim, 12, Ana" joined by tabs.
            ' gravar_grupo reads the employee code from field 5, so the column order must not
            ' change.
            list_gravar_grupo.Items.Add(txt_coletor.Text & vbTab & IIf(w_esta, "Sim", "Não") & vbTab & IIf(w_existe, "Sim", "Não") & vbTab &
                IIf(Arq_dir(f_arquivo_foto(rs.Fields("tb_funcionario_codigo").Value)) <> "", "Sim", "Não") & vbTab &
                rs.Fields("tb_funcionario_codigo").Value & vbTab & rs.Fields("tb_funcionario_nome").Value)
            rs.MoveNext()
        Loop
        rs.Close()
        lab_qtd.Text = "Qtde Funcionários: " & list_gravar_grupo.Items.Count
        ver_se_esta_no_coletor = "Ver se esta no Coletor: " & list_gravar_grupo.Items.Count & " funcionários"
    End Function

    ''' <summary>
    ''' Writes each checked row of list_gravar_grupo (the employee code is its fifth field) to the
    ''' clock with rep_202, then lists the group again.
    ''' </summary>
    Private Function gravar_grupo() As String
        Dim rs As ADODB.Recordset
        Dim w_ret, w_codigo As String
        Dim w_gravados As Integer

        ' The selected employee is saved because rep_202 reads the text box. It is restored after
        ' the loop.
        w_codigo = txt_tb_funcionario_codigo.Text
        For Each w_linha In list_gravar_grupo.CheckedItems
            rs = f_funcionario(piece(w_linha, 5, vbTab))
            If rs.EOF = False Then
                ' rep_202 reads the employee from txt_tb_funcionario_codigo.
                txt_tb_funcionario_codigo.Text = rs.Fields("tb_funcionario_codigo").Value
                ' The CPF is passed as text; rep_202 converts it to Long itself.
                w_ret = rep_202(f_Null(rs.Fields("tb_funcionario_cpf").Value))
                Listar(w_ret)
                If w_ret = "Funcionário Gravado no Coletor...OK" Then w_gravados = w_gravados + 1
            End If
            rs.Close()
        Next
        txt_tb_funcionario_codigo.Text = w_codigo
        ' Listing again refreshes the on-clock columns. It also clears the list, so the row checks
        ' are lost.
        ver_se_esta_no_coletor()
        gravar_grupo = "Funcionários Gravados no Coletor: " & w_gravados
    End Function

    Private Sub cmd_con_coletor_Click(sender As Object, e As EventArgs) Handles cmd_con_coletor.Click
        g_tela_consulta = "coletor"
        ' The chosen row comes back in xx as tab-separated fields: field 1 is the code and field 2
        ' the name. Disposing makes the next use start from a fresh default instance.
        SIFConsulta.ShowDialog()
        SIFConsulta.Dispose()
        ' An empty xx means nothing was chosen, so the current fields are kept.
        If f_Null(xx) = "" Then Exit Sub
        txt_coletor.Text = Trim(piece(xx, 1, Chr(9)))
        txt_coletor_nome.Text = Trim(piece(xx, 2, Chr(9)))
    End Sub

    Private Sub cmd_con_funcionario_Click(sender As Object, e As EventArgs) Handles cmd_con_funcionario.Click
        Dim rs As ADODB.Recordset

        g_tela_consulta = "funcionario"
        SIFConsulta.ShowDialog()
        SIFConsulta.Dispose()
        If f_Null(xx) = "" Then Exit Sub
        ' The employee is read again from tb_funcionario, so name, CPF and PIS come from the
        ' database and not from the lookup row.
        rs = f_funcionario(piece(xx, 1, Chr(9)))
        If rs.EOF = False Then
            txt_tb_funcionario_codigo.Text = rs.Fields("tb_funcionario_codigo").Value
            txt_tb_funcionario_nome.Text = f_Null(rs.Fields("tb_funcionario_nome").Value)
            txt_tb_funcionario_cpf.Text = f_Null(rs.Fields("tb_funcionario_cpf").Value)
            txt_tb_funcionario_pis.Text = f_Null(rs.Fields("tb_funcionario_pis").Value)
        End If
        rs.Close()
    End Sub

    Private Sub cmd_recebe_configuracoes_Click(sender As Object, e As EventArgs) Handles cmd_recebe_configuracoes.Click
        conectar_coletor()
        ' The session is tested after the attempt, so both a missing clock choice and a failed
        ' login end here.
        If rep.iDClassSession = "" Then
            Listar("Atenção! Erro:105 - Não existe Sessão logada com o Coletor")
            ProcG_Msg("Atenção! Erro:105 - Não existe Sessão logada com o Coletor")
            Exit Sub
        End If
        ' The clock's date and time become the caption of cmd_envia_data_hora.
        cmd_envia_data_hora.Text = rep.LerDataHora
        Listar("Data e Hora do Coletor: " & cmd_envia_data_hora.Text)
    End Sub

    ''' <summary>Sends List1's lines by e-mail to support.</summary>
    Private Sub cmd_envia_reper_Click(sender As Object, e As EventArgs) Handles cmd_envia_reper.Click
        Dim w_texto As String = ""
        Dim i As Integer

        For i = 0 To List1.Items.Count - 1
            w_texto = w_texto & List1.Items(i) & vbCrLf
        Next
        Try
            ' Using disposes the client after sending. Sender and recipient are both
            ' g_email_suporte, and the subject names the user and the clock.
            Using smtp As New System.Net.Mail.SmtpClient(g_smtp_host)
                smtp.Send(g_email_suporte, g_email_suporte, "Relatório dos Coletores - " & g_usuario & " - " & txt_coletor_nome.Text, w_texto)
            End Using
            ProcG_Msg("Relatório enviado para o Suporte: " & g_email_suporte)
        Catch ex As Exception
            ' Any send failure is shown to the user instead of being raised.
            ProcG_Msg("Atenção! Não foi possível enviar o Relatório: " & ex.Message)
        End Try
    End Sub
End Class
