Partial Public Class SIFConsulta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller puts the kind, and any parameters after it, "|"-separated in g_tela_consulta and
    ''' shows this form as a dialog. The options saved on closing come back under the kind's own
    ''' sequence, then the kind is listed.
    ''' </summary>
    Private Sub SIFConsulta_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim parms As String

        w_inicio = "sim"
        w_tipo = piece(g_tela_consulta, 1, "|")
        parm1 = piece(g_tela_consulta, 2, "|")
        parm2 = piece(g_tela_consulta, 3, "|")
        parm3 = piece(g_tela_consulta, 4, "|")

        w_consulta(1) = "coletor"
        w_consulta(2) = "funcionario"
        wind_consulta = Array.IndexOf(w_consulta, w_tipo)
        If wind_consulta < 0 Then wind_consulta = 0

        ' The alert frame is for messages, not for a lookup.
        fra_msg.Visible = False
        If w_tipo = "funcionario" Then
            chk_nao_lista_funcionario_inativo.Visible = True
            Picture1.Visible = True
        End If

        ' Same fields, in the same order, as SIFConsulta_Closing saves them.
        parms = um_parm_rec(0, wind_consulta, "", "_parm_consulta", g_usuario)
        If parms <> "" Then
            opt_func0.Checked = fg_value(piece(parms, 1, "|"))
            opt_func1.Checked = fg_value(piece(parms, 2, "|"))
            opt_func2.Checked = fg_value(piece(parms, 3, "|"))
            opt_com0.Checked = fg_value(piece(parms, 4, "|"))
            opt_com1.Checked = fg_value(piece(parms, 5, "|"))
            opt_cracha0.Checked = fg_value(piece(parms, 6, "|"))
            opt_cracha1.Checked = fg_value(piece(parms, 7, "|"))
            opt_cracha2.Checked = fg_value(piece(parms, 8, "|"))
            chk_nao_lista_funcionario_inativo.Checked = fg_value(piece(parms, 9, "|"))
        End If

        f_select(w_tipo)
        ' The photo goes below the search controls; mostra_foto sizes the window to it.
        Picture1.Top = cmd_pesquisar.Top + cmd_pesquisar.Height + 10
    End Sub

    ''' <summary>
    ''' Rows 0 and 1 are the header; a data row either goes to S_excluir or back to the caller in xx.
    ''' </summary>
    Private Sub selecionou_uma_linha_List1()
        If List1.SelectedIndex < 2 Then Exit Sub

        If chk_excluir_justificativas.Checked = True Then
            S_excluir()
            Exit Sub
        End If

        xx = List1.Items(List1.SelectedIndex)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the listed rows to a file and opens it in g_navegador.
    ''' </summary>
    Private Sub chk_gerar_arquivo_Click(sender As Object, e As EventArgs) Handles chk_gerar_arquivo.Click
        Dim i As Integer

        If chk_gerar_arquivo.Checked = False Then Exit Sub

        w_internet_aqr = IO.Path.Combine(g_path_aplicacao, "sifconsulta.txt")
        w_num_arq_input = FreeFile()
        FileOpen(w_num_arq_input, w_internet_aqr, OpenMode.Output)
        PrintLine(w_num_arq_input, Me.Text)
        For i = 0 To List1.Items.Count - 1
            PrintLine(w_num_arq_input, List1.Items(i))
        Next
        PrintLine(w_num_arq_input, lab_selecionados.Text)
        FileClose(w_num_arq_input)

        Shell(g_navegador & " " & w_internet_aqr, vbMaximizedFocus)
    End Sub
End Class
