' Handles the query form's clicks: arming deletion of the justification or service authorization
' picked next from the list, rerunning the search through f_select with the current w_tipo, and
' closing the form.
Partial Public Class SIFConsulta
    Inherits System.Windows.Forms.Form

    Private Sub chk_excluir_justificativas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_excluir_justificativas.Click
        'ALTERAÇAO Do VERSÃO 4.4 PARA VERSÃO 6.0
        If w_inicio = "sim" Then Exit Sub
        ' Only the act of checking needs confirmation; unchecking passes silently.
        If chk_excluir_justificativas.Checked = False Then Exit Sub

        If g_acesso = "acesso" And g_tipo_acesso = "condominio" Then

            If piece(w_tipo, 1, "|") = "Autorizações" Then
                ' For condominium access, only "Autorizações" queries are guarded: deletion is
                ' allowed when the second field of the user's configuration parameter is "1",
                ' while other query types in this branch arm the box with no prompt.
                If piece(um_parm_rec(0, 49, "", "_parm", "_configuracoes" & g_usuario), 2, "|") <> "1" Then
                    Dim w_msg As String = "Atenção! Usuário não Autorizado a Excluir Autorização." & vbCr
                    w_msg = w_msg & "Verifique no Cadastro de Usuário."
                    ProcG_Msg(w_msg)
                    chk_excluir_justificativas.Checked = False
                Else
                    ' Any answer other than Yes unchecks the box so no deletion stays armed.
                    If FuncG_Msg("Atenção! Confirma excluir a Autorização de Serviço que  'S E R Á'  selecionada a seguir ? ") = vbYes Then
                    Else
                        ' The uncheck is bracketed by w_inicio "sim", the same flag that makes
                        ' this handler exit early.
                        w_inicio = "sim"
                        chk_excluir_justificativas.Checked = False
                        w_inicio = "nao"
                    End If
                End If
            End If

        Else

            If FuncG_Msg("Atenção! Confirma excluir a justificativa que  'S E R Á'  selecionada a seguir ? ") = vbYes Then
            Else
                w_inicio = "sim"
                chk_excluir_justificativas.Checked = False
                w_inicio = "nao"
            End If

        End If
    End Sub

    Private Sub chk_fun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_fun.Click
        f_select(w_tipo)
    End Sub

    Private Sub cmd_sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_sair.Click
        xx = ""   '...para não limpar certeza 5.4

        Me.Close()
    End Sub

    Private Sub cmd_pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_pesquisar.Click
        If piece(w_tipo, 1, "|") = "justificativa" Then
            ' Justification searches run with parm2 cleared.
            parm2 = ""
        End If
        ' With no accept button, Enter no longer fires a default button, and focus then moves to
        ' List1 so results can be picked.
        AcceptButton = Nothing
        f_select(w_tipo)
        List1.Focus()
    End Sub
End Class
