''' <summary>
''' Remote access window: Module1 reads the remote ID typed or chosen in cbo_id_remoto.
''' </summary>
Public Class FAcessoRemotoiw
    Inherits System.Windows.Forms.Form

    Friend WithEvents cbo_id_remoto As New System.Windows.Forms.ComboBox With {.Name = "cbo_id_remoto"}

    Public Sub New()
        Me.Text = "Acesso Remoto"
        Me.Controls.Add(cbo_id_remoto)
    End Sub
End Class
