<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FEnviarAquivo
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmd_limpar_arquivo = New System.Windows.Forms.Button()
        Me.lab_mensagem = New System.Windows.Forms.Label()
        Me.cmd_enviar_email = New System.Windows.Forms.Button()
        Me.lab_qtd = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lab_enviando = New System.Windows.Forms.Label()
        Me.cmd_enviar_arquivos = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lab_msg_envia = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmd_enviar_mdb = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lab_endereco = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmd_limpar_arquivo)
        Me.GroupBox1.Controls.Add(Me.lab_mensagem)
        Me.GroupBox1.Controls.Add(Me.cmd_enviar_email)
        Me.GroupBox1.Controls.Add(Me.lab_qtd)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lab_enviando)
        Me.GroupBox1.Controls.Add(Me.cmd_enviar_arquivos)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, -4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox1.Size = New System.Drawing.Size(722, 278)
        Me.GroupBox1.TabIndex = 63
        Me.GroupBox1.TabStop = False
        '
        'cmd_limpar_arquivo
        '
        Me.cmd_limpar_arquivo.Location = New System.Drawing.Point(500, 150)
        Me.cmd_limpar_arquivo.Margin = New System.Windows.Forms.Padding(4)
        Me.cmd_limpar_arquivo.Name = "cmd_limpar_arquivo"
        Me.cmd_limpar_arquivo.Size = New System.Drawing.Size(218, 42)
        Me.cmd_limpar_arquivo.TabIndex = 15
        Me.cmd_limpar_arquivo.Text = "Limpar Arq. proc_midalix"
        Me.cmd_limpar_arquivo.UseVisualStyleBackColor = True
        '
        'lab_mensagem
        '
        Me.lab_mensagem.AutoSize = True
        Me.lab_mensagem.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_mensagem.Location = New System.Drawing.Point(20, 233)
        Me.lab_mensagem.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lab_mensagem.Name = "lab_mensagem"
        Me.lab_mensagem.Size = New System.Drawing.Size(93, 19)
        Me.lab_mensagem.TabIndex = 14
        Me.lab_mensagem.Text = "Mensagem:"
        '
        'cmd_enviar_email
        '
        Me.cmd_enviar_email.Location = New System.Drawing.Point(273, 150)
        Me.cmd_enviar_email.Margin = New System.Windows.Forms.Padding(4)
        Me.cmd_enviar_email.Name = "cmd_enviar_email"
        Me.cmd_enviar_email.Size = New System.Drawing.Size(191, 42)
        Me.cmd_enviar_email.TabIndex = 13
        Me.cmd_enviar_email.Text = "Enviar os E-mail Agora"
        Me.cmd_enviar_email.UseVisualStyleBackColor = True
        '
        'lab_qtd
        '
        Me.lab_qtd.AutoSize = True
        Me.lab_qtd.Location = New System.Drawing.Point(180, 96)
        Me.lab_qtd.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lab_qtd.Name = "lab_qtd"
        Me.lab_qtd.Size = New System.Drawing.Size(46, 23)
        Me.lab_qtd.TabIndex = 12
        Me.lab_qtd.Text = "      "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(62, 73)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(151, 23)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Qtde. Enviados:"
        '
        'lab_enviando
        '
        Me.lab_enviando.AutoSize = True
        Me.lab_enviando.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_enviando.Location = New System.Drawing.Point(157, 51)
        Me.lab_enviando.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lab_enviando.Name = "lab_enviando"
        Me.lab_enviando.Size = New System.Drawing.Size(29, 19)
        Me.lab_enviando.TabIndex = 10
        Me.lab_enviando.Text = "    "
        '
        'cmd_enviar_arquivos
        '
        Me.cmd_enviar_arquivos.Location = New System.Drawing.Point(24, 150)
        Me.cmd_enviar_arquivos.Margin = New System.Windows.Forms.Padding(4)
        Me.cmd_enviar_arquivos.Name = "cmd_enviar_arquivos"
        Me.cmd_enviar_arquivos.Size = New System.Drawing.Size(218, 42)
        Me.cmd_enviar_arquivos.TabIndex = 9
        Me.cmd_enviar_arquivos.Text = "Enviar os Arquivos"
        Me.cmd_enviar_arquivos.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(39, 25)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(171, 23)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Enviado o Aquivo: "
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lab_endereco)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.lab_msg_envia)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cmd_enviar_mdb)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(277, 246)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox2.Size = New System.Drawing.Size(722, 278)
        Me.GroupBox2.TabIndex = 64
        Me.GroupBox2.TabStop = False
        '
        'lab_msg_envia
        '
        Me.lab_msg_envia.AutoSize = True
        Me.lab_msg_envia.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_msg_envia.Location = New System.Drawing.Point(43, 249)
        Me.lab_msg_envia.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lab_msg_envia.Name = "lab_msg_envia"
        Me.lab_msg_envia.Size = New System.Drawing.Size(93, 19)
        Me.lab_msg_envia.TabIndex = 14
        Me.lab_msg_envia.Text = "Mensagem:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(203, 103)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 23)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "      "
        '
        'cmd_enviar_mdb
        '
        Me.cmd_enviar_mdb.Location = New System.Drawing.Point(108, 154)
        Me.cmd_enviar_mdb.Margin = New System.Windows.Forms.Padding(4)
        Me.cmd_enviar_mdb.Name = "cmd_enviar_mdb"
        Me.cmd_enviar_mdb.Size = New System.Drawing.Size(218, 42)
        Me.cmd_enviar_mdb.TabIndex = 9
        Me.cmd_enviar_mdb.Text = "Enviar Agora"
        Me.cmd_enviar_mdb.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(255, 46)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(209, 23)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Enviar dados do Sisfor"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(391, 153)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(218, 42)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "Voltar para Sisfor"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lab_endereco
        '
        Me.lab_endereco.AutoSize = True
        Me.lab_endereco.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_endereco.Location = New System.Drawing.Point(28, 107)
        Me.lab_endereco.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lab_endereco.Name = "lab_endereco"
        Me.lab_endereco.Size = New System.Drawing.Size(167, 19)
        Me.lab_endereco.TabIndex = 16
        Me.lab_endereco.Text = "Endereço do Arquivo:"
        '
        'FEnviarAquivo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 23.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1355, 763)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FEnviarAquivo"
        Me.Text = "Enviar Arquivos para Internet"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmd_limpar_arquivo As System.Windows.Forms.Button
    Friend WithEvents lab_mensagem As System.Windows.Forms.Label
    Friend WithEvents cmd_enviar_email As System.Windows.Forms.Button
    Friend WithEvents lab_qtd As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lab_enviando As System.Windows.Forms.Label
    Friend WithEvents cmd_enviar_arquivos As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lab_msg_envia As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmd_enviar_mdb As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lab_endereco As System.Windows.Forms.Label
End Class
