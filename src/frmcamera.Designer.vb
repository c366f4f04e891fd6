<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmcamera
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
        Me.components = New System.ComponentModel.Container()
        Me.pic_camera = New System.Windows.Forms.PictureBox()
        Me.cmd_capturar = New System.Windows.Forms.Button()
        Me.tmr_camera = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pic_camera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pic_camera
        '
        Me.pic_camera.Location = New System.Drawing.Point(10, 10)
        Me.pic_camera.Name = "pic_camera"
        Me.pic_camera.Size = New System.Drawing.Size(320, 240)
        Me.pic_camera.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'cmd_capturar
        '
        Me.cmd_capturar.Location = New System.Drawing.Point(10, 260)
        Me.cmd_capturar.Name = "cmd_capturar"
        Me.cmd_capturar.Size = New System.Drawing.Size(100, 30)
        Me.cmd_capturar.Text = "Capturar"
        '
        'tmr_camera
        '
        Me.tmr_camera.Interval = 200
        '
        'frmcamera
        '
        Me.ClientSize = New System.Drawing.Size(340, 300)
        Me.Controls.Add(Me.pic_camera)
        Me.Controls.Add(Me.cmd_capturar)
        Me.Name = "frmcamera"
        Me.Text = "Tirar uma Foto"
        CType(Me.pic_camera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pic_camera As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_capturar As System.Windows.Forms.Button
    Friend WithEvents tmr_camera As System.Windows.Forms.Timer
End Class
