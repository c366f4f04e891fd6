<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FAcessoRemotow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'List1
        '
        Me.List1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.List1.Name = "List1"
        '
        'FAcessoRemotow
        '
        Me.Controls.Add(Me.List1)
        Me.Name = "FAcessoRemotow"
        Me.Text = "Acesso Remoto"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents List1 As System.Windows.Forms.ListBox
End Class
