' Windows Forms window whose constructor runs InitializeComponent, whose Dispose releases the
' component container before base cleanup, and whose fields hold its input controls and string and
' array state.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRelogio
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if releasing the component container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose (disposing True), not during
            ' finalization, and is skipped when it was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chk_envia_data_hora As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_envia_data_hora As System.Windows.Forms.TextBox
    Friend WithEvents cmd_envia_configuracoes As System.Windows.Forms.Button
    Friend WithEvents chk_envia_horario_verao As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmd_envia_horario_verao_para As System.Windows.Forms.TextBox
    Friend WithEvents cmd_envia_horario_verao_de As System.Windows.Forms.TextBox
    Friend WithEvents lab_info As System.Windows.Forms.Label
    Friend WithEvents lab_info1 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lab_pic As System.Windows.Forms.Label
    Friend WithEvents chk_enviar_desativado As System.Windows.Forms.CheckBox
    Friend WithEvents cbo_coletor As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' One Controlid.RepCid instance is created with the form and lives as long as it does.
    ''' </summary>
    Dim rep As New Controlid.RepCid
    Dim sx As String
    Dim w_inicio As String
    Dim w_inicio1 As String
    Dim w_flg As String
    Dim w_flg_rep As String
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 101 entries, indexes 0 to 100.
    ''' </summary>
    Dim w_rep(100) As String
    Dim w_er_rep As String

    Dim w_nome_arquivo As String
    Dim w_tipo_afd As String

    Dim w_mostrar_foto As String

    ''' <summary>
    ''' Both arrays have 5001 slots, indexes 0 to 5000.
    ''' </summary>
    Dim s_ver(5000) As String
    Dim s_vero(5000) As String

    Dim w_memorizar As String
    Dim w_vetor As Integer
    Dim w_pic_salvar As String
    Private w_pos_timer As Integer
End Class
