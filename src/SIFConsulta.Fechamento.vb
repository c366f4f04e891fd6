' Builds a pipe-joined string of this query form's option states when it closes and hands it to
' um_parm_set with the current user. A row in List1 is selected by a single click only outside
' start-up and when w_duplo_click is not "1", and by a double click always.
Imports VB = Microsoft.VisualBasic

Partial Public Class SIFConsulta
    Inherits System.Windows.Forms.Form

#Region "Start/Finish"

    Private Sub SIFConsulta_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Dim x As Long
        Dim y As Long
        x = e.X
        y = e.Y
    End Sub

    Private Sub SIFConsulta_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim parms As String

        parms = ""
        ' Field order is the three opt_func buttons, the two opt_com buttons, the three opt_cracha
        ' buttons, then the checkbox, each followed by "|", so the string ends with a separator.
        parms = parms & fg_value(opt_func0.Checked) & "|"
        parms = parms & fg_value(opt_func1.Checked) & "|"
        parms = parms & fg_value(opt_func2.Checked) & "|"
        parms = parms & fg_value(opt_com0.Checked) & "|"
        parms = parms & fg_value(opt_com1.Checked) & "|"
        parms = parms & fg_value(opt_cracha0.Checked) & "|"
        parms = parms & fg_value(opt_cracha1.Checked) & "|"
        parms = parms & fg_value(opt_cracha2.Checked) & "|"
        ' CStr of a Boolean gives "True" or "False".
        parms = parms & CStr(chk_nao_lista_funcionario_inativo.Checked) & "|"

        parms = um_parm_set(0, wind_consulta, "_parm_consulta", g_usuario, parms)

    End Sub

#End Region

    Private Sub List1_Click(sender As Object, e As EventArgs) Handles List1.Click
        If w_inicio = "sim" Then
            Exit Sub
        End If

        ' Stops the single-click handler from running the selection while w_duplo_click is "1".
        If w_duplo_click = "1" Then
            Exit Sub
        End If

        Call selecionou_uma_linha_List1()

    End Sub

    Private Sub List1_DblClick() Handles List1.DoubleClick

        ' Unlike the Click handler, this runs without checking w_inicio or w_duplo_click.
        Call selecionou_uma_linha_List1()

    End Sub

End Class
