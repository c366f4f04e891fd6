' Partial Windows Forms form class holding per-form state fields plus the designer-generated
' constructor and disposal. On disposal it first passes its caption to Fg_tirar_me_text to update
' the shared g_frm_no_ar value, then releases its components and the base form.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class SIFConsulta
	Inherits System.Windows.Forms.Form

	Dim w_tipo As String

	Dim parm1 As String

	Dim parm2 As String

	Dim parm3 As String

	Dim parm_passado As String

	Dim w_inicio As String

	Dim w_me_Width As Long

	''' <summary>
	''' Declared with upper bound 100, so it holds 101 entries, indices 0 through 100.
	''' </summary>
	Dim w_consulta(100) As String

	Dim wind_consulta As Integer

	Dim w_consulta_func_do_cartao As String

	Dim w_flg_list As String

	Dim w_duplo_click As String

	Dim w_lin As Long

	Dim w_num_arq_input As Integer

	Dim w_internet_aqr As String

	Private w_alinha As String

	Private w_fontsize As Double

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Runs on every Dispose call, whether Disposing is True or False, and before the base form
		' is disposed.
		g_frm_no_ar = Fg_tirar_me_text(g_frm_no_ar, Me.Text)
		If Disposing Then
			' components may be Nothing, so it is checked before being disposed.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
#End Region

End Class
