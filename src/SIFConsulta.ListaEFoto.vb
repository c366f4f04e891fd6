' Code behind the query form's result list (List1) and its photo panel. Arrow and page keys move
' through List1 and load the photo for the selected row; Enter passes the row to
' selecionou_uma_linha_List1. S_excluir removes a justification row from the list and from
' tb_justificativa. The option-button handlers re-run f_select with the current w_tipo and do
' nothing while w_inicio is "sim". List rows are tab-separated text built with f_tam; items 0 and
' 1 act as header rows, so navigation and deletion work only from index 2 onward.
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System

Partial Public Class SIFConsulta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The loop starts at index 2, so a selected header row or no selection leaves xx empty and the
    ''' sub exits without deleting anything.
    ''' </summary>
    Private Sub S_excluir()
        xx = ""
        For x As Integer = 2 To List1.Items.Count - 1
            If List1.SelectedIndex = x Then
                xx = (List1.Items(x))
                List1.Items.RemoveAt(x)
                Exit For
            End If
        Next
        If xx = "" Then
            Exit Sub
        End If
        Dim rs As ADODB.Recordset
        Dim vSQL As String
        Dim w_dt_inicio As String
        Dim w_dt_fim As String
        ' The fourth tab field holds both period dates separated by spaces: the first
        ' space-separated word is the start and the fifth is the end, so this column must keep
        ' that word layout.
        w_dt_inicio = Trim(piece(xx, 4, Chr(9)))
        ' Each date is normalised to dd/MM/yyyy by Fg_rec_strg. f_dtgra's result is then pasted
        ' into the SQL without quotes, so it has to supply its own date delimiters.
        w_dt_fim = Fg_rec_strg(piece(w_dt_inicio, 5, " "), "dd/MM/yyyy")
        w_dt_inicio = Fg_rec_strg(piece(w_dt_inicio, 1, " "), "dd/MM/yyyy")

        ' The row is matched on user group, name (column 1), model name (column 2), type, both
        ' dates and column 3. Every text value has its single quotes doubled before it is
        ' concatenated.
        vSQL = "   delete from   tb_justificativa "
        vSQL = vSQL & "   where  tb_usuario_grupo     = '" & Replace(g_usuario_grupo, "'", "''") & "' "
        vSQL = vSQL & "     and  tb_just_nome         = '" & Replace(piece(xx, 1, Chr(9)), "'", "''") & "' "
        vSQL = vSQL & "     and  tb_just_nome_modelo  = '" & Replace(piece(xx, 2, Chr(9)), "'", "''") & "' "
        ' The type comes from header row 0, not from the deleted row: it is 1 when that row's
        ' third column reads "Funcionário", otherwise 0.
        vSQL = vSQL & "     and  tb_just_tipo         = '" & IIf(Trim(piece(List1.Items(0), 3, Chr(9))) = "Funcionário", 1, 0) & "'"
        vSQL = vSQL & "     and  tb_just_data_inicio  = " & f_dtgra(w_dt_inicio)
        vSQL = vSQL & "     and  tb_just_data_fim     = " & f_dtgra(w_dt_fim)
        vSQL = vSQL & "     and  tb_just_gccusto_func = '" & Replace(piece(xx, 3, Chr(9)), "'", "''") & "' "
        rs = fg_sql(vSQL, "Excluir Justifcativa na Consulta")
    End Sub
    ''' <summary>
    ''' Enter clears w_flg_list and selects the row, and any other key sets it to "nao". Up and
    ''' PageUp never go below index 2, and Down and PageDown stop at the last item, so the header
    ''' rows are not reached by keyboard.
    ''' </summary>
    Private Sub List1_KeyDown(sender As Object, e As KeyEventArgs) Handles List1.KeyDown
        Dim tecla As Integer = e.KeyCode
        If e.KeyCode = Keys.Enter Then
            w_flg_list = ""
            selecionou_uma_linha_List1()
        Else
            w_flg_list = "nao"
            If e.KeyCode = Keys.Down Then
                ' Marking the key handled means the index is moved only by the code below.
                e.Handled = True
                If List1.SelectedIndex < (List1.Items.Count - 1) Then
                    List1.SelectedIndex = List1.SelectedIndex + 1
                End If
            End If
            If e.KeyCode = Keys.Up Then
                e.Handled = True
                If List1.SelectedIndex > 2 Then
                    List1.SelectedIndex = List1.SelectedIndex - 1
                End If
            End If
            If e.KeyCode = Keys.PageUp Then
                e.Handled = True
                ' PageUp jumps back 16 rows when that still lands on a data row, otherwise it goes
                ' to 2. For example, index 20 goes to 4, while index 17 and index 10 both go to 2.
                If List1.SelectedIndex > 17 Then
                    List1.SelectedIndex = List1.SelectedIndex - 16
                Else
                    List1.SelectedIndex = 2
                End If
            End If
            ' PageDown advances a single row here and, unlike Up, Down and PageUp, leaves
            ' e.Handled unset.
            If e.KeyCode = Keys.PageDown Then
                If List1.SelectedIndex < (List1.Items.Count - 1) Then
                    List1.SelectedIndex = List1.SelectedIndex + 1
                End If
            End If
            ' 33, 34, 38 and 40 are the key codes of PageUp, PageDown, Up and Down, so the photo
            ' refreshes only after a navigation key.
            If tecla = 33 Or tecla = 34 Or tecla = 38 Or tecla = 40 Then
                mostra_foto()
            End If
            w_flg_list = "nao"
        End If

        Exit Sub
    End Sub
    ''' <summary>
    ''' The first "|" field of w_tipo decides which tab-separated columns of the selected row
    ''' (List1.Text) form the photo key. Each branch fills w_cracha, or w_grupo and w_registro.
    ''' </summary>
    Private Sub mostra_foto()
        Dim w_registro As String, w_cracha As String
        Dim w_grupo As String
        Dim w_nome_foto As String
        Dim nome_arq As String

        w_cracha = ""

        w_registro = ""
        w_grupo = ""
        If piece(w_tipo, 1, "|") = "Todos com permissão de acesso" Then
            w_cracha = Trim(piece(List1.Text, 3, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "Cadastro Geral do Condominio" Then
            w_grupo = Trim(piece(List1.Text, 3, Chr(9)))
            w_cracha = Trim(piece(List1.Text, 3, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "Empregado do Apto" Then
            ' Takes the first space-separated word of column 1.
            w_grupo = piece(piece(List1.Text, 1, Chr(9)), 1, " ")
            w_registro = Trim(piece(List1.Text, 3, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "Empregado do Aptorg" Then
            w_grupo = Trim(piece(List1.Text, 2, Chr(9)))
            w_registro = Trim(piece(List1.Text, 1, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "Empregado do Aptoacesso" Then
            w_cracha = Trim(piece(List1.Text, 2, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "Morador" Then
            w_grupo = Trim(piece(List1.Text, 3, Chr(9)))
            ' Keeps the text after the first "-" in column 3. For example, "A - 101" gives "101".
            w_grupo = Trim(piece(w_grupo, 2, "-"))
            w_registro = Trim(piece(List1.Text, 5, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "Moradoracesso" Then
            w_cracha = Trim(piece(List1.Text, 2, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "Prestador de Serviço" Then
            w_grupo = Trim(piece(List1.Text, 1, Chr(9)))
            w_registro = Trim(piece(List1.Text, 3, Chr(9)))
        End If

        If piece(w_tipo, 1, "|") = "Prestador de Serviço Interno" Then
            w_cracha = Trim(piece(List1.Text, 3, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "Prestador de Serviçorg" Then
            w_grupo = Trim(piece(List1.Text, 2, Chr(9)))
            w_registro = Trim(piece(List1.Text, 1, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "Prestador de Serviçoacesso" Then
            w_grupo = Trim(piece(List1.Text, 3, Chr(9)))
            w_registro = Trim(piece(List1.Text, 2, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "visitante" Then
            w_grupo = Trim(piece(List1.Text, 1, Chr(9)))
            w_registro = Trim(piece(List1.Text, 3, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "visitanterg" Then
            w_cracha = piece(piece(List1.Text, 2, Chr(9)), 1, " ")
            w_cracha = Trim(piece(List1.Text, 1, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "visitanteacesso" Then
            w_cracha = Trim(piece(List1.Text, 2, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "funcionario" Then
            w_grupo = piece(piece(List1.Text, 1, Chr(9)), 1, " ")
            w_registro = piece(piece(List1.Text, 3, Chr(9)), 1, " ")
        End If
        If piece(w_tipo, 1, "|") = "funcionarioTODOS" Then
            w_grupo = piece(piece(List1.Text, 1, Chr(9)), 1, " ")
            w_registro = piece(piece(List1.Text, 3, Chr(9)), 1, " ")
        End If

        If piece(w_tipo, 1, "|") = "funcionariorg" Then
            w_grupo = Trim(piece(List1.Text, 2, Chr(9)))
            w_registro = Trim(piece(List1.Text, 1, Chr(9)))
        End If
        If piece(w_tipo, 1, "|") = "funcionarioacesso" Then
            w_cracha = Trim(piece(List1.Text, 2, Chr(9)))
        End If

        ' Only the types listed here reach the photo lookup; for any other w_tipo, the picture and
        ' label keep their current state.
        If piece(w_tipo, 1, "|") = "visitante" Or piece(w_tipo, 1, "|") = "visitanterg" Or piece(w_tipo, 1, "|") = "visitanteacesso" _
                Or piece(w_tipo, 1, "|") = "Todos com permissão de acesso" _
                Or piece(w_tipo, 1, "|") = "Cadastro Geral do Condominio" _
                Or piece(w_tipo, 1, "|") = "Empregado do Apto" _
                Or piece(w_tipo, 1, "|") = "Empregado do Aptorg" _
                Or piece(w_tipo, 1, "|") = "Empregado do Aptoacesso" _
                Or piece(w_tipo, 1, "|") = "Morador" _
                Or piece(w_tipo, 1, "|") = "Moradoracesso" _
                Or piece(w_tipo, 1, "|") = "Prestador de Serviço" _
                Or piece(w_tipo, 1, "|") = "Prestador de Serviço Interno" _
                Or piece(w_tipo, 1, "|") = "Prestador de Serviçorg" _
                Or piece(w_tipo, 1, "|") = "Prestador de Serviçoacesso" _
                Or piece(w_tipo, 1, "|") = "funcionario" _
                Or piece(w_tipo, 1, "|") = "funcionarioTODOS" _
                Or piece(w_tipo, 1, "|") = "funcionariorg" _
                Or piece(w_tipo, 1, "|") = "funcionarioacesso" Then

            ' A non-empty w_grupo replaces w_cracha, and the file name is built from w_cracha
            ' alone.
            If w_grupo <> "" Then
                w_cracha = w_grupo
            End If

            w_nome_foto = ""
            If w_nome_foto = "" Then
                ' The photo folder is derived from the database path: g_nome_db_cliente inside
                ' g_ender_nome_db is replaced by "Foto\sisfoto_", and then the key and extension
                ' are appended. For example, "dados\cli.mdb" with name "cli.mdb" and key 123 gives
                ' "dados\Foto\sisfoto_123.jpg".
                nome_arq = Replace(g_ender_nome_db, g_nome_db_cliente, "Foto\sisfoto_") & w_cracha & ".jpg"
                If Arq_dir(nome_arq) <> "" Then
                    w_nome_foto = nome_arq
                End If
                ' The .bmp check runs after the .jpg check, so when both files exist the .bmp is
                ' shown.
                nome_arq = Replace(g_ender_nome_db, g_nome_db_cliente, "Foto\sisfoto_") & w_cracha & ".bmp"
                If Arq_dir(nome_arq) <> "" Then
                    w_nome_foto = nome_arq
                End If
            End If



            ' rec_foto returns "" on success; any other value is an error text, which is shown
            ' under the picture together with the path.
            If w_nome_foto <> "" Then
                nome_arq = rec_foto(w_nome_foto)
                lab_sem_foto.Visible = False
                If nome_arq <> "" Then
                    lab_sem_foto.Text = "Erro ao Carregar a foto: " & nome_arq & "  Endereco:" & w_nome_foto
                    lab_sem_foto.Left = 7
                    lab_sem_foto.Top = Picture1.Top + Picture1.Height + 10 / 3
                    lab_sem_foto.Visible = True
                End If
            Else
                Picture1.Image = Nothing
                lab_sem_foto.Left = Picture1.Left
                lab_sem_foto.Top = Picture1.Top + Picture1.Height + 10 / 3
                lab_sem_foto.Text = "Não Encontrada a Foto"
                lab_sem_foto.Visible = True
            End If
            ' The form height is fitted to end just below the picture, and the picture is centred
            ' horizontally.
            Me.Height = Picture1.Top + Picture1.Height + 140 / 3
            Picture1.Left = Me.Width / 2 - Picture1.Width / 2
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' On failure the picture is cleared and the error description is returned. Image.FromFile
    ''' keeps the file locked while the image is in use. It does not go through Mono's MONO_IOMAP,
    ''' so it gets the path with "/" (Windows takes it too).
    ''' </summary>
    Private Function rec_foto(ByVal p_nome_foto As Object) As Object
        On Error GoTo trata_erro


        ' The empty string is the success value that mostra_foto tests for.
        rec_foto = ""
        Picture1.Image = Image.FromFile(Replace(p_nome_foto, "\", "/"))

        Exit Function
trata_erro:
        Picture1.Image = Nothing
        rec_foto = Err.Description
    End Function

    ''' <summary>
    ''' Keeps opt_com0 and opt_com1 mutually exclusive: if the clicked button ends up unchecked, the
    ''' other is checked, otherwise the other is cleared. This pair does not re-run the query.
    ''' </summary>
    Private Sub opt_com0_Click(sender As Object, e As EventArgs) Handles opt_com0.Click
        If w_inicio = "sim" Then Exit Sub
        If (opt_com0.Checked = True) = False Then
            opt_com1.Checked = True
        Else
            opt_com1.Checked = False
        End If
    End Sub

    Private Sub opt_com1_Click(sender As Object, e As EventArgs) Handles opt_com1.Click
        If w_inicio = "sim" Then Exit Sub
        If (opt_com1.Checked = True) = False Then
            opt_com0.Checked = True
        Else
            opt_com0.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Re-runs the query for the current w_tipo and returns focus to List1, so the keyboard
    ''' navigation above applies straight away.
    ''' </summary>
    Private Sub opt_func0_Click(sender As Object, e As EventArgs) Handles opt_func0.Click
        If w_inicio = "sim" Then Exit Sub
        f_select(w_tipo)
        List1.Focus()

        If w_tipo = "horario_dia" Then
        End If
    End Sub

    Private Sub opt_func1_Click(sender As Object, e As EventArgs) Handles opt_func1.Click
        If w_inicio = "sim" Then Exit Sub
        If w_tipo = "horario_dia" Then
        End If
        f_select(w_tipo)
        List1.Focus()
    End Sub

    Private Sub opt_func2_Click(sender As Object, e As EventArgs) Handles opt_func2.Click
        If w_inicio = "sim" Then Exit Sub
        f_select(w_tipo)
        List1.Focus()
    End Sub

    ''' <summary>
    ''' Pads text to the pixel width of s_tamanho "m" characters and appends a tab, so rows line up
    ''' in List1, measured on Label5 by f_largura_label5.
    ''' </summary>
    Private Function f_tam(ByVal s_string, ByVal s_tamanho, ByVal s_alinhamento) As String
        Dim x, w_salva, w_tam_string, aux As Long
        Dim w_string As String
        Dim i As Integer
        w_string = f_Null(s_string)
        ' When the width is above 2, text shorter than half the width is first padded to half. For
        ' example, width 10 with "abc" becomes "abc" plus two spaces.
        If s_tamanho > 2 Then
            If Len(w_string) < (s_tamanho / 2) Then
                If ((s_tamanho / 2) - Len(w_string) > 0) Then
                    w_string = w_string & Space(CInt((s_tamanho / 2) - Len(w_string)))
                End If
            End If
        End If

        f_tam = ""
        ' The target is the pixel width of s_tamanho copies of "m", a wide glyph, so each column
        ' slot fits s_tamanho typical characters.
        Label5.Text = Replace(Space(CInt(s_tamanho)), " ", "m")
        w_tam_string = f_largura_label5()
        Label5.Text = w_string
        w_salva = f_largura_label5()
        ' x is the number of pixels still missing. The width of one space is measured by appending
        ' a single space (forced to at least 1 to avoid division by zero). The number of spaces to
        ' add is x divided by that width, less 0.1333, rounded by CLng. For example, x=42 with a
        ' 4-pixel space gives 10.37, so 10 spaces are added.
        x = w_tam_string - w_salva
        If w_salva > 0 Then
            Label5.Text = Label5.Text & Space(1)
            aux = (f_largura_label5() - w_salva)
            If aux = 0 Then aux = 1
            w_salva = CLng((x / aux) - 0.13333333333333333)
            If w_salva > 0 Then
                Label5.Text = Label5.Text & Space(CInt(w_salva))
                w_string = Label5.Text
            End If
            If (f_largura_label5() > w_tam_string) Then
                Label5.Text = w_string
            End If
        End If

        i = 1
        ' Each pass rebuilds the label from w_string with i spaces until the target width is
        ' reached: "e" pads on the right, "d" pads on the left, and "c" pads both sides, with the
        ' left side one space ahead.
        While w_tam_string > f_largura_label5()
            If (s_alinhamento = ("e")) Then '0-left
                Label5.Text = w_string & Space(i)
            ElseIf (s_alinhamento = "d") Then
                Label5.Text = Space(i) & w_string
            ElseIf (s_alinhamento = "c") Then
                Label5.Text = Space(i) & w_string & Space(i - 1)
                If w_tam_string <= f_largura_label5() Then
                    Exit While
                End If
                Label5.Text = Label5.Text & Space(1)
            End If
            i = i + 1
        End While

        ' For "c", text that carries spaces is re-centred as the trimmed text with half of
        ' w_string's length in spaces on each side. For example, "ab   " (length 5) becomes "  ab
        ' ", because CInt(2.5) rounds to 2.
        If s_alinhamento = "c" Then '=2 'centraliza
            w_tam_string = Len(w_string)
            i = Len(Trim(w_string))
            If i < w_tam_string And w_tam_string > 1 Then
                Label5.Text = Space(CInt(w_tam_string / 2)) & Trim(w_string) & Space(CInt(w_tam_string / 2))
                If Len(w_string) > w_tam_string Then
                    Label5.Text = Mid(w_string, 2, Len(w_string))
                End If
            End If
        End If

        ' The trailing tab is the column separator that piece(..., Chr(9)) relies on in
        ' mostra_foto and S_excluir.
        f_tam = Label5.Text & Chr(9)
    End Function

    ''' <summary>
    ''' Pixel width of Label5's text, trailing spaces included: Mono's AutoSize leaves them out, and
    ''' f_tam pads with spaces until the width is reached.
    ''' </summary>
    Private Function f_largura_label5() As Long
        Return TextRenderer.MeasureText(Label5.Text & "|", Label5.Font).Width - TextRenderer.MeasureText("|", Label5.Font).Width
    End Function

    Private Sub cmd_msg_Click(sender As Object, e As EventArgs) Handles cmd_msg.Click
        ' g_msg becomes 0 when chk_msg is unchecked and 1 when it is checked, and then the form
        ' closes.
        g_msg = IIf(chk_msg.Checked = True = False, 0, 1)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The cracha buttons only re-run the query; they do not toggle one another.
    ''' </summary>
    Private Sub opt_cracha0_Click(sender As Object, e As EventArgs) Handles opt_cracha0.Click
        If w_inicio = "sim" Then Exit Sub
        f_select(w_tipo)
    End Sub

    Private Sub opt_cracha1_Click(sender As Object, e As EventArgs) Handles opt_cracha1.Click
        If w_inicio = "sim" Then Exit Sub
        f_select(w_tipo)
    End Sub

    Private Sub opt_cracha2_Click(sender As Object, e As EventArgs) Handles opt_cracha2.Click
        If w_inicio = "sim" Then Exit Sub
        f_select(w_tipo)
    End Sub

    ''' <summary>
    ''' Same mutual exclusion as opt_com0/opt_com1, followed by a requery, so the list always
    ''' reflects the pair's new state.
    ''' </summary>
    Private Sub opt_justificativa0_Click(sender As Object, e As EventArgs) Handles opt_justificativa0.Click
        If w_inicio = "sim" Then Exit Sub

        If (opt_justificativa0.Checked = True) = False Then
            opt_justificativa1.Checked = True
        Else
            opt_justificativa1.Checked = False
        End If
        f_select(w_tipo)
    End Sub

    Private Sub opt_justificativa1_Click(sender As Object, e As EventArgs) Handles opt_justificativa1.Click
        If w_inicio = "sim" Then Exit Sub

        If (opt_justificativa1.Checked = True) = False Then
            opt_justificativa0.Checked = True
        Else
            opt_justificativa0.Checked = False
        End If
        f_select(w_tipo)

    End Sub

    ''' <summary>
    ''' The folga_diaria pair toggles and requeries in the same way as the justificativa pair.
    ''' </summary>
    Private Sub opt_folga_diaria0_Click(sender As Object, e As EventArgs) Handles opt_folga_diaria0.Click
        If w_inicio = "sim" Then Exit Sub

        If (opt_folga_diaria0.Checked = True) = False Then
            opt_folga_diaria1.Checked = True
        Else
            opt_folga_diaria1.Checked = False
        End If
        f_select(w_tipo)

    End Sub

    Private Sub opt_folga_diaria1_Click(sender As Object, e As EventArgs) Handles opt_folga_diaria1.Click
        If w_inicio = "sim" Then Exit Sub

        If (opt_folga_diaria1.Checked = True) = False Then
            opt_folga_diaria0.Checked = True
        Else
            opt_folga_diaria0.Checked = False
        End If
        f_select(w_tipo)
    End Sub

    ''' <summary>
    ''' While the search box has focus, the form's Enter key maps to cmd_pesquisar.
    ''' </summary>
    Private Sub txt_pesquisa_GotFocus(sender As Object, e As EventArgs) Handles txt_pesquisa.GotFocus
        Me.AcceptButton = cmd_pesquisar

    End Sub

    Private Sub txt_pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_pesquisa.KeyDown
        ' Enter in the search box clears AcceptButton, re-runs f_select for the current w_tipo and
        ' moves focus to List1. For "justificativa", parm2 is emptied before the requery.
        If e.KeyCode = Keys.Enter Then
            If w_tipo = "justificativa" Then
                parm2 = ""
            End If
            Me.AcceptButton = Nothing
            f_select(w_tipo)
            List1.Focus()
        End If
    End Sub

End Class
