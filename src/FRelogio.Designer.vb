Partial Class FRelogio
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRelogio))
        Me.lab_grupo_coletores = New System.Windows.Forms.Label()
        Me.cbo_grupo_coletores = New System.Windows.Forms.ComboBox()
        Me.lab_codigo_coletor = New System.Windows.Forms.Label()
        Me.txt_coletor = New System.Windows.Forms.TextBox()
        Me.cmd_con_coletor = New System.Windows.Forms.Button()
        Me.txt_coletor_nome = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.frm_grava_funcionario_no_coletor = New System.Windows.Forms.GroupBox()
        Me.cmd_tirar_foto = New System.Windows.Forms.Button()
        Me.cmd_remover_funcionario_coletor = New System.Windows.Forms.Button()
        Me.cmd_remover_foto_coletor = New System.Windows.Forms.Button()
        Me.cmd_grava_pasta_foto = New System.Windows.Forms.Button()
        Me.cmd_grava_coletor = New System.Windows.Forms.Button()
        Me.cmd_ler_do_coletor = New System.Windows.Forms.Button()
        Me.cmd_foto_pasta_foto = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txt_tb_funcionario_pis = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_tb_funcionario_cpf = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmd_con_funcionario = New System.Windows.Forms.Button()
        Me.txt_tb_funcionario_nome = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_tb_funcionario_codigo = New System.Windows.Forms.TextBox()
        Me.lab_funcoes = New System.Windows.Forms.Label()
        Me.cbo_funcao_coletor = New System.Windows.Forms.ComboBox()
        Me.frm_foto_coletor = New System.Windows.Forms.GroupBox()
        Me.lab_gravadas = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.cmd_ini_processar = New System.Windows.Forms.Button()
        Me.lab_qtde_lidas = New System.Windows.Forms.Label()
        Me.lab_codigo = New System.Windows.Forms.Label()
        Me.lab_salvar = New System.Windows.Forms.Label()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmd_envia_reper = New System.Windows.Forms.Button()
        Me.frm_ler_dados_dos_funcionarios = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chk_ordena_por_cpf = New System.Windows.Forms.CheckBox()
        Me.chk_ordena_por_nome = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.list_dado_usuario = New System.Windows.Forms.ListBox()
        Me.frm_gravar_grupo_funcionarios_no_coletor = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmd_esta_no_coletor = New System.Windows.Forms.Button()
        Me.list_gravar_grupo = New System.Windows.Forms.CheckedListBox()
        Me.lab_qtd = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbo_tb_usuarioccusto = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmd_salvar = New System.Windows.Forms.PictureBox()
        Me.cmd_cima = New System.Windows.Forms.PictureBox()
        Me.cmd_click = New System.Windows.Forms.PictureBox()
        Me.cmd_fechada = New System.Windows.Forms.PictureBox()
        Me.frm_configuracoes_1 = New System.Windows.Forms.GroupBox()
        Me.cmd_envia_horario_verao_de = New System.Windows.Forms.TextBox()
        Me.cmd_envia_data_hora = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chk_enviar_desativado = New System.Windows.Forms.CheckBox()
        Me.lab_pic = New System.Windows.Forms.Label()
        Me.lab_info = New System.Windows.Forms.Label()
        Me.lab_info1 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmd_envia_horario_verao_para = New System.Windows.Forms.TextBox()
        Me.chk_envia_horario_verao = New System.Windows.Forms.CheckBox()
        Me.cmd_envia_configuracoes = New System.Windows.Forms.Button()
        Me.chk_envia_data_hora = New System.Windows.Forms.CheckBox()
        Me.lab_modelo = New System.Windows.Forms.Label()
        Me.cmd_recebe_configuracoes = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbo_coletor = New System.Windows.Forms.ComboBox()
        Me.frm_grava_funcionario_no_coletor.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frm_foto_coletor.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frm_ler_dados_dos_funcionarios.SuspendLayout()
        Me.frm_gravar_grupo_funcionarios_no_coletor.SuspendLayout()
        CType(Me.cmd_salvar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmd_cima, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmd_click, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmd_fechada, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frm_configuracoes_1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lab_grupo_coletores
        '
        Me.lab_grupo_coletores.AutoSize = True
        Me.lab_grupo_coletores.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lab_grupo_coletores.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_grupo_coletores.Location = New System.Drawing.Point(49, 14)
        Me.lab_grupo_coletores.Name = "lab_grupo_coletores"
        Me.lab_grupo_coletores.Size = New System.Drawing.Size(190, 23)
        Me.lab_grupo_coletores.TabIndex = 69
        Me.lab_grupo_coletores.Text = "Grupo de Coletores:"
        '
        'cbo_grupo_coletores
        '
        Me.cbo_grupo_coletores.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_grupo_coletores.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_grupo_coletores.FormattingEnabled = True
        Me.cbo_grupo_coletores.Location = New System.Drawing.Point(203, 13)
        Me.cbo_grupo_coletores.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cbo_grupo_coletores.Name = "cbo_grupo_coletores"
        Me.cbo_grupo_coletores.Size = New System.Drawing.Size(315, 31)
        Me.cbo_grupo_coletores.TabIndex = 68
        '
        'lab_codigo_coletor
        '
        Me.lab_codigo_coletor.AutoSize = True
        Me.lab_codigo_coletor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lab_codigo_coletor.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_codigo_coletor.Location = New System.Drawing.Point(112, 51)
        Me.lab_codigo_coletor.Name = "lab_codigo_coletor"
        Me.lab_codigo_coletor.Size = New System.Drawing.Size(109, 23)
        Me.lab_codigo_coletor.TabIndex = 71
        Me.lab_codigo_coletor.Text = "ID-Relogio:"
        '
        'txt_coletor
        '
        Me.txt_coletor.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_coletor.Location = New System.Drawing.Point(203, 51)
        Me.txt_coletor.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txt_coletor.MaxLength = 4
        Me.txt_coletor.Name = "txt_coletor"
        Me.txt_coletor.Size = New System.Drawing.Size(181, 30)
        Me.txt_coletor.TabIndex = 70
        '
        'cmd_con_coletor
        '
        Me.cmd_con_coletor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmd_con_coletor.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_con_coletor.Location = New System.Drawing.Point(87, 48)
        Me.cmd_con_coletor.Name = "cmd_con_coletor"
        Me.cmd_con_coletor.Size = New System.Drawing.Size(19, 26)
        Me.cmd_con_coletor.TabIndex = 73
        Me.cmd_con_coletor.Text = "S"
        '
        'txt_coletor_nome
        '
        Me.txt_coletor_nome.BackColor = System.Drawing.Color.Gainsboro
        Me.txt_coletor_nome.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_coletor_nome.Location = New System.Drawing.Point(407, 51)
        Me.txt_coletor_nome.Name = "txt_coletor_nome"
        Me.txt_coletor_nome.Size = New System.Drawing.Size(385, 25)
        Me.txt_coletor_nome.TabIndex = 72
        Me.txt_coletor_nome.Text = "txt_coletor_nome"
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label12.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(390, 65)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(11, 5)
        Me.Label12.TabIndex = 74
        '
        'frm_grava_funcionario_no_coletor
        '
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.cmd_tirar_foto)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.cmd_remover_funcionario_coletor)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.cmd_remover_foto_coletor)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.cmd_grava_pasta_foto)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.cmd_grava_coletor)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.cmd_ler_do_coletor)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.cmd_foto_pasta_foto)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.PictureBox1)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.txt_tb_funcionario_pis)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.Label5)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.txt_tb_funcionario_cpf)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.Label3)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.cmd_con_funcionario)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.txt_tb_funcionario_nome)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.Label4)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.Label2)
        Me.frm_grava_funcionario_no_coletor.Controls.Add(Me.txt_tb_funcionario_codigo)
        Me.frm_grava_funcionario_no_coletor.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frm_grava_funcionario_no_coletor.Location = New System.Drawing.Point(142, 241)
        Me.frm_grava_funcionario_no_coletor.Name = "frm_grava_funcionario_no_coletor"
        Me.frm_grava_funcionario_no_coletor.Size = New System.Drawing.Size(784, 350)
        Me.frm_grava_funcionario_no_coletor.TabIndex = 75
        Me.frm_grava_funcionario_no_coletor.TabStop = False
        Me.frm_grava_funcionario_no_coletor.Text = "Grava um Funcionario no Coletor"
        '
        'cmd_tirar_foto
        '
        Me.cmd_tirar_foto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmd_tirar_foto.ForeColor = System.Drawing.Color.Green
        Me.cmd_tirar_foto.Location = New System.Drawing.Point(313, 154)
        Me.cmd_tirar_foto.Name = "cmd_tirar_foto"
        Me.cmd_tirar_foto.Size = New System.Drawing.Size(165, 23)
        Me.cmd_tirar_foto.TabIndex = 97
        Me.cmd_tirar_foto.Text = "Tirar uma Foto"
        Me.cmd_tirar_foto.UseVisualStyleBackColor = True
        '
        'cmd_remover_funcionario_coletor
        '
        Me.cmd_remover_funcionario_coletor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmd_remover_funcionario_coletor.Location = New System.Drawing.Point(11, 304)
        Me.cmd_remover_funcionario_coletor.Name = "cmd_remover_funcionario_coletor"
        Me.cmd_remover_funcionario_coletor.Size = New System.Drawing.Size(210, 23)
        Me.cmd_remover_funcionario_coletor.TabIndex = 96
        Me.cmd_remover_funcionario_coletor.Text = "Remover Funcionário do Coletor"
        Me.cmd_remover_funcionario_coletor.UseVisualStyleBackColor = True
        '
        'cmd_remover_foto_coletor
        '
        Me.cmd_remover_foto_coletor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmd_remover_foto_coletor.Location = New System.Drawing.Point(313, 304)
        Me.cmd_remover_foto_coletor.Name = "cmd_remover_foto_coletor"
        Me.cmd_remover_foto_coletor.Size = New System.Drawing.Size(165, 23)
        Me.cmd_remover_foto_coletor.TabIndex = 95
        Me.cmd_remover_foto_coletor.Text = "Remover Foto Coletor"
        Me.cmd_remover_foto_coletor.UseVisualStyleBackColor = True
        '
        'cmd_grava_pasta_foto
        '
        Me.cmd_grava_pasta_foto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmd_grava_pasta_foto.Location = New System.Drawing.Point(313, 229)
        Me.cmd_grava_pasta_foto.Name = "cmd_grava_pasta_foto"
        Me.cmd_grava_pasta_foto.Size = New System.Drawing.Size(165, 23)
        Me.cmd_grava_pasta_foto.TabIndex = 94
        Me.cmd_grava_pasta_foto.Text = "Gravar na pasta Foto"
        Me.cmd_grava_pasta_foto.UseVisualStyleBackColor = True
        '
        'cmd_grava_coletor
        '
        Me.cmd_grava_coletor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmd_grava_coletor.Location = New System.Drawing.Point(313, 266)
        Me.cmd_grava_coletor.Name = "cmd_grava_coletor"
        Me.cmd_grava_coletor.Size = New System.Drawing.Size(165, 23)
        Me.cmd_grava_coletor.TabIndex = 93
        Me.cmd_grava_coletor.Text = "Gravar Foto no Coletor"
        Me.cmd_grava_coletor.UseVisualStyleBackColor = True
        '
        'cmd_ler_do_coletor
        '
        Me.cmd_ler_do_coletor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmd_ler_do_coletor.ForeColor = System.Drawing.Color.Green
        Me.cmd_ler_do_coletor.Location = New System.Drawing.Point(313, 116)
        Me.cmd_ler_do_coletor.Name = "cmd_ler_do_coletor"
        Me.cmd_ler_do_coletor.Size = New System.Drawing.Size(165, 23)
        Me.cmd_ler_do_coletor.TabIndex = 92
        Me.cmd_ler_do_coletor.Text = "Ler Foto do Coletor"
        Me.cmd_ler_do_coletor.UseVisualStyleBackColor = True
        '
        'cmd_foto_pasta_foto
        '
        Me.cmd_foto_pasta_foto.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_foto_pasta_foto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmd_foto_pasta_foto.ForeColor = System.Drawing.Color.Green
        Me.cmd_foto_pasta_foto.Location = New System.Drawing.Point(313, 78)
        Me.cmd_foto_pasta_foto.Name = "cmd_foto_pasta_foto"
        Me.cmd_foto_pasta_foto.Size = New System.Drawing.Size(165, 23)
        Me.cmd_foto_pasta_foto.TabIndex = 91
        Me.cmd_foto_pasta_foto.Text = "Ler Foto da pasta Foto"
        Me.cmd_foto_pasta_foto.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(495, 78)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(276, 246)
        Me.PictureBox1.TabIndex = 90
        Me.PictureBox1.TabStop = False
        '
        'txt_tb_funcionario_pis
        '
        Me.txt_tb_funcionario_pis.BackColor = System.Drawing.Color.Gainsboro
        Me.txt_tb_funcionario_pis.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_tb_funcionario_pis.Location = New System.Drawing.Point(61, 131)
        Me.txt_tb_funcionario_pis.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txt_tb_funcionario_pis.MaxLength = 4
        Me.txt_tb_funcionario_pis.Name = "txt_tb_funcionario_pis"
        Me.txt_tb_funcionario_pis.Size = New System.Drawing.Size(145, 30)
        Me.txt_tb_funcionario_pis.TabIndex = 89
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label5.Location = New System.Drawing.Point(16, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 28)
        Me.Label5.TabIndex = 88
        Me.Label5.Text = "PIS:"
        '
        'txt_tb_funcionario_cpf
        '
        Me.txt_tb_funcionario_cpf.BackColor = System.Drawing.Color.Gainsboro
        Me.txt_tb_funcionario_cpf.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_tb_funcionario_cpf.Location = New System.Drawing.Point(61, 175)
        Me.txt_tb_funcionario_cpf.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txt_tb_funcionario_cpf.MaxLength = 4
        Me.txt_tb_funcionario_cpf.Name = "txt_tb_funcionario_cpf"
        Me.txt_tb_funcionario_cpf.Size = New System.Drawing.Size(145, 30)
        Me.txt_tb_funcionario_cpf.TabIndex = 87
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label3.Location = New System.Drawing.Point(10, 177)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 28)
        Me.Label3.TabIndex = 85
        Me.Label3.Text = "CPF:"
        '
        'cmd_con_funcionario
        '
        Me.cmd_con_funcionario.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmd_con_funcionario.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_con_funcionario.Location = New System.Drawing.Point(13, 31)
        Me.cmd_con_funcionario.Name = "cmd_con_funcionario"
        Me.cmd_con_funcionario.Size = New System.Drawing.Size(19, 26)
        Me.cmd_con_funcionario.TabIndex = 83
        Me.cmd_con_funcionario.Text = "S"
        '
        'txt_tb_funcionario_nome
        '
        Me.txt_tb_funcionario_nome.BackColor = System.Drawing.Color.Gainsboro
        Me.txt_tb_funcionario_nome.Location = New System.Drawing.Point(389, 30)
        Me.txt_tb_funcionario_nome.Name = "txt_tb_funcionario_nome"
        Me.txt_tb_funcionario_nome.Size = New System.Drawing.Size(371, 25)
        Me.txt_tb_funcionario_nome.TabIndex = 82
        Me.txt_tb_funcionario_nome.Text = "TextBox1"
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(372, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(11, 5)
        Me.Label4.TabIndex = 84
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label2.Location = New System.Drawing.Point(34, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(188, 28)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "Cód.do Funcionário:"
        '
        'txt_tb_funcionario_codigo
        '
        Me.txt_tb_funcionario_codigo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_tb_funcionario_codigo.Location = New System.Drawing.Point(182, 30)
        Me.txt_tb_funcionario_codigo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txt_tb_funcionario_codigo.MaxLength = 15
        Me.txt_tb_funcionario_codigo.Name = "txt_tb_funcionario_codigo"
        Me.txt_tb_funcionario_codigo.Size = New System.Drawing.Size(181, 30)
        Me.txt_tb_funcionario_codigo.TabIndex = 80
        '
        'lab_funcoes
        '
        Me.lab_funcoes.AutoSize = True
        Me.lab_funcoes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lab_funcoes.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_funcoes.Location = New System.Drawing.Point(45, 93)
        Me.lab_funcoes.Name = "lab_funcoes"
        Me.lab_funcoes.Size = New System.Drawing.Size(193, 23)
        Me.lab_funcoes.TabIndex = 77
        Me.lab_funcoes.Text = "Função com Coletor:"
        '
        'cbo_funcao_coletor
        '
        Me.cbo_funcao_coletor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_funcao_coletor.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_funcao_coletor.FormattingEnabled = True
        Me.cbo_funcao_coletor.Location = New System.Drawing.Point(203, 93)
        Me.cbo_funcao_coletor.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cbo_funcao_coletor.Name = "cbo_funcao_coletor"
        Me.cbo_funcao_coletor.Size = New System.Drawing.Size(315, 31)
        Me.cbo_funcao_coletor.TabIndex = 76
        '
        'frm_foto_coletor
        '
        Me.frm_foto_coletor.Controls.Add(Me.lab_gravadas)
        Me.frm_foto_coletor.Controls.Add(Me.PictureBox2)
        Me.frm_foto_coletor.Controls.Add(Me.cmd_ini_processar)
        Me.frm_foto_coletor.Controls.Add(Me.lab_qtde_lidas)
        Me.frm_foto_coletor.Controls.Add(Me.lab_codigo)
        Me.frm_foto_coletor.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frm_foto_coletor.Location = New System.Drawing.Point(128, 203)
        Me.frm_foto_coletor.Name = "frm_foto_coletor"
        Me.frm_foto_coletor.Size = New System.Drawing.Size(784, 350)
        Me.frm_foto_coletor.TabIndex = 78
        Me.frm_foto_coletor.TabStop = False
        Me.frm_foto_coletor.Text = "Funções com os Relógios"
        '
        'lab_gravadas
        '
        Me.lab_gravadas.AutoSize = True
        Me.lab_gravadas.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_gravadas.Location = New System.Drawing.Point(82, 192)
        Me.lab_gravadas.Name = "lab_gravadas"
        Me.lab_gravadas.Size = New System.Drawing.Size(152, 23)
        Me.lab_gravadas.TabIndex = 4
        Me.lab_gravadas.Text = "Qtde Gravadas:"
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(646, 40)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(111, 119)
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'cmd_ini_processar
        '
        Me.cmd_ini_processar.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_ini_processar.Location = New System.Drawing.Point(281, 272)
        Me.cmd_ini_processar.Name = "cmd_ini_processar"
        Me.cmd_ini_processar.Size = New System.Drawing.Size(239, 40)
        Me.cmd_ini_processar.TabIndex = 2
        Me.cmd_ini_processar.Text = "Iniciar Processamento"
        Me.cmd_ini_processar.UseVisualStyleBackColor = True
        '
        'lab_qtde_lidas
        '
        Me.lab_qtde_lidas.AutoSize = True
        Me.lab_qtde_lidas.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_qtde_lidas.Location = New System.Drawing.Point(91, 116)
        Me.lab_qtde_lidas.Name = "lab_qtde_lidas"
        Me.lab_qtde_lidas.Size = New System.Drawing.Size(143, 23)
        Me.lab_qtde_lidas.TabIndex = 1
        Me.lab_qtde_lidas.Text = "Qtde Lidas.....:"
        '
        'lab_codigo
        '
        Me.lab_codigo.AutoSize = True
        Me.lab_codigo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_codigo.Location = New System.Drawing.Point(99, 51)
        Me.lab_codigo.Name = "lab_codigo"
        Me.lab_codigo.Size = New System.Drawing.Size(144, 23)
        Me.lab_codigo.TabIndex = 0
        Me.lab_codigo.Text = "Código..........: "
        '
        'lab_salvar
        '
        Me.lab_salvar.AutoSize = True
        Me.lab_salvar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lab_salvar.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_salvar.Location = New System.Drawing.Point(685, 515)
        Me.lab_salvar.Name = "lab_salvar"
        Me.lab_salvar.Size = New System.Drawing.Size(65, 23)
        Me.lab_salvar.TabIndex = 80
        Me.lab_salvar.Text = "Salvar"
        '
        'List1
        '
        Me.List1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.FormattingEnabled = True
        Me.List1.ItemHeight = 17
        Me.List1.Location = New System.Drawing.Point(821, 25)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(446, 429)
        Me.List1.TabIndex = 81
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(28, 505)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(189, 23)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "Status da Conexão: "
        '
        'cmd_envia_reper
        '
        Me.cmd_envia_reper.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_envia_reper.Location = New System.Drawing.Point(874, 465)
        Me.cmd_envia_reper.Name = "cmd_envia_reper"
        Me.cmd_envia_reper.Size = New System.Drawing.Size(339, 33)
        Me.cmd_envia_reper.TabIndex = 83
        Me.cmd_envia_reper.Text = "Enviar Relatório por Email para o Suporte"
        Me.cmd_envia_reper.UseVisualStyleBackColor = True
        '
        'frm_ler_dados_dos_funcionarios
        '
        Me.frm_ler_dados_dos_funcionarios.Controls.Add(Me.Label7)
        Me.frm_ler_dados_dos_funcionarios.Controls.Add(Me.chk_ordena_por_cpf)
        Me.frm_ler_dados_dos_funcionarios.Controls.Add(Me.chk_ordena_por_nome)
        Me.frm_ler_dados_dos_funcionarios.Controls.Add(Me.Label6)
        Me.frm_ler_dados_dos_funcionarios.Controls.Add(Me.list_dado_usuario)
        Me.frm_ler_dados_dos_funcionarios.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frm_ler_dados_dos_funcionarios.Location = New System.Drawing.Point(69, 142)
        Me.frm_ler_dados_dos_funcionarios.Name = "frm_ler_dados_dos_funcionarios"
        Me.frm_ler_dados_dos_funcionarios.Size = New System.Drawing.Size(784, 350)
        Me.frm_ler_dados_dos_funcionarios.TabIndex = 84
        Me.frm_ler_dados_dos_funcionarios.TabStop = False
        Me.frm_ler_dados_dos_funcionarios.Text = "Ler dados dos Funcionários que estão no Coletor"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(547, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 20)
        Me.Label7.TabIndex = 86
        Me.Label7.Text = "ordenar:"
        '
        'chk_ordena_por_cpf
        '
        Me.chk_ordena_por_cpf.AutoSize = True
        Me.chk_ordena_por_cpf.Location = New System.Drawing.Point(677, 23)
        Me.chk_ordena_por_cpf.Name = "chk_ordena_por_cpf"
        Me.chk_ordena_por_cpf.Size = New System.Drawing.Size(50, 21)
        Me.chk_ordena_por_cpf.TabIndex = 85
        Me.chk_ordena_por_cpf.Text = "cpf"
        Me.chk_ordena_por_cpf.UseVisualStyleBackColor = True
        '
        'chk_ordena_por_nome
        '
        Me.chk_ordena_por_nome.AutoSize = True
        Me.chk_ordena_por_nome.Location = New System.Drawing.Point(607, 22)
        Me.chk_ordena_por_nome.Name = "chk_ordena_por_nome"
        Me.chk_ordena_por_nome.Size = New System.Drawing.Size(67, 21)
        Me.chk_ordena_por_nome.TabIndex = 84
        Me.chk_ordena_por_nome.Text = "nome"
        Me.chk_ordena_por_nome.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(49, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(463, 20)
        Me.Label6.TabIndex = 83
        Me.Label6.Text = "CPF                               MATRICULA             CODIGO                   NOME"
        '
        'list_dado_usuario
        '
        Me.list_dado_usuario.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.list_dado_usuario.FormattingEnabled = True
        Me.list_dado_usuario.ItemHeight = 17
        Me.list_dado_usuario.Location = New System.Drawing.Point(46, 48)
        Me.list_dado_usuario.Name = "list_dado_usuario"
        Me.list_dado_usuario.Size = New System.Drawing.Size(679, 276)
        Me.list_dado_usuario.TabIndex = 82
        '
        'frm_gravar_grupo_funcionarios_no_coletor
        '
        Me.frm_gravar_grupo_funcionarios_no_coletor.Controls.Add(Me.Label8)
        Me.frm_gravar_grupo_funcionarios_no_coletor.Controls.Add(Me.CheckBox1)
        Me.frm_gravar_grupo_funcionarios_no_coletor.Controls.Add(Me.CheckBox2)
        Me.frm_gravar_grupo_funcionarios_no_coletor.Controls.Add(Me.Label11)
        Me.frm_gravar_grupo_funcionarios_no_coletor.Controls.Add(Me.cmd_esta_no_coletor)
        Me.frm_gravar_grupo_funcionarios_no_coletor.Controls.Add(Me.list_gravar_grupo)
        Me.frm_gravar_grupo_funcionarios_no_coletor.Controls.Add(Me.lab_qtd)
        Me.frm_gravar_grupo_funcionarios_no_coletor.Controls.Add(Me.Label10)
        Me.frm_gravar_grupo_funcionarios_no_coletor.Controls.Add(Me.cbo_tb_usuarioccusto)
        Me.frm_gravar_grupo_funcionarios_no_coletor.Controls.Add(Me.Label9)
        Me.frm_gravar_grupo_funcionarios_no_coletor.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frm_gravar_grupo_funcionarios_no_coletor.Location = New System.Drawing.Point(41, 138)
        Me.frm_gravar_grupo_funcionarios_no_coletor.Name = "frm_gravar_grupo_funcionarios_no_coletor"
        Me.frm_gravar_grupo_funcionarios_no_coletor.Size = New System.Drawing.Size(784, 350)
        Me.frm_gravar_grupo_funcionarios_no_coletor.TabIndex = 85
        Me.frm_gravar_grupo_funcionarios_no_coletor.TabStop = False
        Me.frm_gravar_grupo_funcionarios_no_coletor.Text = "Gravar Grupo de Funcionários no Coletor"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(589, 87)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 20)
        Me.Label8.TabIndex = 86
        Me.Label8.Text = "ordenar:"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(707, 88)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(73, 21)
        Me.CheckBox1.TabIndex = 85
        Me.CheckBox1.Text = "código"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(646, 87)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(67, 21)
        Me.CheckBox2.TabIndex = 84
        Me.CheckBox2.Text = "nome"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(24, 85)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(595, 23)
        Me.Label11.TabIndex = 98
        Me.Label11.Text = "Ver    Relógio     Coletor     Coletor      Pasta Foto        Código             Nome "
        '
        'cmd_esta_no_coletor
        '
        Me.cmd_esta_no_coletor.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_esta_no_coletor.Location = New System.Drawing.Point(22, 314)
        Me.cmd_esta_no_coletor.Name = "cmd_esta_no_coletor"
        Me.cmd_esta_no_coletor.Size = New System.Drawing.Size(338, 26)
        Me.cmd_esta_no_coletor.TabIndex = 97
        Me.cmd_esta_no_coletor.Text = "Ver se Funcionário e Foto estão no(s) Coletor(es)"
        Me.cmd_esta_no_coletor.UseVisualStyleBackColor = True
        '
        'list_gravar_grupo
        '
        Me.list_gravar_grupo.FormattingEnabled = True
        Me.list_gravar_grupo.Location = New System.Drawing.Point(21, 108)
        Me.list_gravar_grupo.Name = "list_gravar_grupo"
        Me.list_gravar_grupo.Size = New System.Drawing.Size(740, 204)
        Me.list_gravar_grupo.TabIndex = 90
        '
        'lab_qtd
        '
        Me.lab_qtd.AutoSize = True
        Me.lab_qtd.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_qtd.Location = New System.Drawing.Point(623, 317)
        Me.lab_qtd.Name = "lab_qtd"
        Me.lab_qtd.Size = New System.Drawing.Size(132, 20)
        Me.lab_qtd.TabIndex = 89
        Me.lab_qtd.Text = "Qtde Funcionários:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label10.Location = New System.Drawing.Point(6, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(215, 28)
        Me.Label10.TabIndex = 88
        Me.Label10.Text = "Grupo de Funcionários:"
        '
        'cbo_tb_usuarioccusto
        '
        Me.cbo_tb_usuarioccusto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_tb_usuarioccusto.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_tb_usuarioccusto.FormattingEnabled = True
        Me.cbo_tb_usuarioccusto.Location = New System.Drawing.Point(182, 29)
        Me.cbo_tb_usuarioccusto.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cbo_tb_usuarioccusto.Name = "cbo_tb_usuarioccusto"
        Me.cbo_tb_usuarioccusto.Size = New System.Drawing.Size(315, 31)
        Me.cbo_tb_usuarioccusto.TabIndex = 87
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(24, 68)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(300, 21)
        Me.Label9.TabIndex = 83
        Me.Label9.Tag = " "
        Me.Label9.Text = "           ID do       Esta no     Foto no "
        '
        'cmd_salvar
        '
        Me.cmd_salvar.Image = CType(resources.GetObject("cmd_salvar.Image"), System.Drawing.Image)
        Me.cmd_salvar.Location = New System.Drawing.Point(640, 498)
        Me.cmd_salvar.Name = "cmd_salvar"
        Me.cmd_salvar.Size = New System.Drawing.Size(40, 41)
        Me.cmd_salvar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cmd_salvar.TabIndex = 79
        Me.cmd_salvar.TabStop = False
        '
        'cmd_cima
        '
        Me.cmd_cima.Image = CType(resources.GetObject("cmd_cima.Image"), System.Drawing.Image)
        Me.cmd_cima.Location = New System.Drawing.Point(466, 498)
        Me.cmd_cima.Name = "cmd_cima"
        Me.cmd_cima.Size = New System.Drawing.Size(40, 41)
        Me.cmd_cima.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cmd_cima.TabIndex = 86
        Me.cmd_cima.TabStop = False
        Me.cmd_cima.Visible = False
        '
        'cmd_click
        '
        Me.cmd_click.Image = CType(resources.GetObject("cmd_click.Image"), System.Drawing.Image)
        Me.cmd_click.Location = New System.Drawing.Point(406, 495)
        Me.cmd_click.Name = "cmd_click"
        Me.cmd_click.Size = New System.Drawing.Size(40, 41)
        Me.cmd_click.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cmd_click.TabIndex = 87
        Me.cmd_click.TabStop = False
        Me.cmd_click.Visible = False
        '
        'cmd_fechada
        '
        Me.cmd_fechada.Image = CType(resources.GetObject("cmd_fechada.Image"), System.Drawing.Image)
        Me.cmd_fechada.Location = New System.Drawing.Point(555, 500)
        Me.cmd_fechada.Name = "cmd_fechada"
        Me.cmd_fechada.Size = New System.Drawing.Size(40, 41)
        Me.cmd_fechada.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cmd_fechada.TabIndex = 88
        Me.cmd_fechada.TabStop = False
        Me.cmd_fechada.Visible = False
        '
        'frm_configuracoes_1
        '
        Me.frm_configuracoes_1.Controls.Add(Me.cmd_envia_horario_verao_de)
        Me.frm_configuracoes_1.Controls.Add(Me.cmd_envia_data_hora)
        Me.frm_configuracoes_1.Controls.Add(Me.Label14)
        Me.frm_configuracoes_1.Controls.Add(Me.Label15)
        Me.frm_configuracoes_1.Controls.Add(Me.chk_enviar_desativado)
        Me.frm_configuracoes_1.Controls.Add(Me.lab_pic)
        Me.frm_configuracoes_1.Controls.Add(Me.lab_info)
        Me.frm_configuracoes_1.Controls.Add(Me.lab_info1)
        Me.frm_configuracoes_1.Controls.Add(Me.Label16)
        Me.frm_configuracoes_1.Controls.Add(Me.cmd_envia_horario_verao_para)
        Me.frm_configuracoes_1.Controls.Add(Me.chk_envia_horario_verao)
        Me.frm_configuracoes_1.Controls.Add(Me.cmd_envia_configuracoes)
        Me.frm_configuracoes_1.Controls.Add(Me.chk_envia_data_hora)
        Me.frm_configuracoes_1.Controls.Add(Me.lab_modelo)
        Me.frm_configuracoes_1.Controls.Add(Me.cmd_recebe_configuracoes)
        Me.frm_configuracoes_1.Controls.Add(Me.Label17)
        Me.frm_configuracoes_1.Controls.Add(Me.Label13)
        Me.frm_configuracoes_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frm_configuracoes_1.Location = New System.Drawing.Point(136, 225)
        Me.frm_configuracoes_1.Name = "frm_configuracoes_1"
        Me.frm_configuracoes_1.Size = New System.Drawing.Size(784, 350)
        Me.frm_configuracoes_1.TabIndex = 89
        Me.frm_configuracoes_1.TabStop = False
        Me.frm_configuracoes_1.Text = "Configuração dos Relógios"
        '
        'cmd_envia_horario_verao_de
        '
        Me.cmd_envia_horario_verao_de.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_envia_horario_verao_de.Location = New System.Drawing.Point(249, 238)
        Me.cmd_envia_horario_verao_de.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmd_envia_horario_verao_de.MaxLength = 30
        Me.cmd_envia_horario_verao_de.Name = "cmd_envia_horario_verao_de"
        Me.cmd_envia_horario_verao_de.Size = New System.Drawing.Size(194, 30)
        Me.cmd_envia_horario_verao_de.TabIndex = 90
        '
        'cmd_envia_data_hora
        '
        Me.cmd_envia_data_hora.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_envia_data_hora.Location = New System.Drawing.Point(249, 194)
        Me.cmd_envia_data_hora.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmd_envia_data_hora.MaxLength = 30
        Me.cmd_envia_data_hora.Name = "cmd_envia_data_hora"
        Me.cmd_envia_data_hora.Size = New System.Drawing.Size(194, 30)
        Me.cmd_envia_data_hora.TabIndex = 87
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(69, 243)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(219, 23)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Horário de Verão Início:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(70, 198)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(221, 23)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Data e Hora do Coletor:"
        '
        'chk_enviar_desativado
        '
        Me.chk_enviar_desativado.AutoSize = True
        Me.chk_enviar_desativado.Location = New System.Drawing.Point(689, 245)
        Me.chk_enviar_desativado.Name = "chk_enviar_desativado"
        Me.chk_enviar_desativado.Size = New System.Drawing.Size(100, 21)
        Me.chk_enviar_desativado.TabIndex = 98
        Me.chk_enviar_desativado.Text = "desativado"
        Me.chk_enviar_desativado.UseVisualStyleBackColor = True
        '
        'lab_pic
        '
        Me.lab_pic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lab_pic.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lab_pic.Location = New System.Drawing.Point(9, 173)
        Me.lab_pic.Name = "lab_pic"
        Me.lab_pic.Size = New System.Drawing.Size(762, 3)
        Me.lab_pic.TabIndex = 97
        '
        'lab_info
        '
        Me.lab_info.AutoSize = True
        Me.lab_info.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_info.Location = New System.Drawing.Point(10, 74)
        Me.lab_info.Name = "lab_info"
        Me.lab_info.Size = New System.Drawing.Size(49, 23)
        Me.lab_info.TabIndex = 94
        Me.lab_info.Text = "Info:"
        '
        'lab_info1
        '
        Me.lab_info1.AutoSize = True
        Me.lab_info1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_info1.Location = New System.Drawing.Point(10, 120)
        Me.lab_info1.Name = "lab_info1"
        Me.lab_info1.Size = New System.Drawing.Size(49, 23)
        Me.lab_info1.TabIndex = 93
        Me.lab_info1.Text = "Info:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(444, 243)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(42, 23)
        Me.Label16.TabIndex = 92
        Me.Label16.Text = "Fim"
        '
        'cmd_envia_horario_verao_para
        '
        Me.cmd_envia_horario_verao_para.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_envia_horario_verao_para.Location = New System.Drawing.Point(484, 238)
        Me.cmd_envia_horario_verao_para.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmd_envia_horario_verao_para.MaxLength = 30
        Me.cmd_envia_horario_verao_para.Name = "cmd_envia_horario_verao_para"
        Me.cmd_envia_horario_verao_para.Size = New System.Drawing.Size(194, 30)
        Me.cmd_envia_horario_verao_para.TabIndex = 91
        '
        'chk_envia_horario_verao
        '
        Me.chk_envia_horario_verao.AutoSize = True
        Me.chk_envia_horario_verao.Location = New System.Drawing.Point(8, 244)
        Me.chk_envia_horario_verao.Name = "chk_envia_horario_verao"
        Me.chk_envia_horario_verao.Size = New System.Drawing.Size(69, 21)
        Me.chk_envia_horario_verao.TabIndex = 89
        Me.chk_envia_horario_verao.Text = "enviar"
        Me.chk_envia_horario_verao.UseVisualStyleBackColor = True
        '
        'cmd_envia_configuracoes
        '
        Me.cmd_envia_configuracoes.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_envia_configuracoes.Location = New System.Drawing.Point(414, 307)
        Me.cmd_envia_configuracoes.Name = "cmd_envia_configuracoes"
        Me.cmd_envia_configuracoes.Size = New System.Drawing.Size(240, 30)
        Me.cmd_envia_configuracoes.TabIndex = 88
        Me.cmd_envia_configuracoes.Text = "Enviar Configurações"
        Me.cmd_envia_configuracoes.UseVisualStyleBackColor = True
        '
        'chk_envia_data_hora
        '
        Me.chk_envia_data_hora.AutoSize = True
        Me.chk_envia_data_hora.Location = New System.Drawing.Point(8, 200)
        Me.chk_envia_data_hora.Name = "chk_envia_data_hora"
        Me.chk_envia_data_hora.Size = New System.Drawing.Size(69, 21)
        Me.chk_envia_data_hora.TabIndex = 86
        Me.chk_envia_data_hora.Text = "enviar"
        Me.chk_envia_data_hora.UseVisualStyleBackColor = True
        '
        'lab_modelo
        '
        Me.lab_modelo.AutoSize = True
        Me.lab_modelo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_modelo.Location = New System.Drawing.Point(10, 29)
        Me.lab_modelo.Name = "lab_modelo"
        Me.lab_modelo.Size = New System.Drawing.Size(81, 23)
        Me.lab_modelo.TabIndex = 4
        Me.lab_modelo.Text = "Modelo:"
        '
        'cmd_recebe_configuracoes
        '
        Me.cmd_recebe_configuracoes.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_recebe_configuracoes.Location = New System.Drawing.Point(86, 307)
        Me.cmd_recebe_configuracoes.Name = "cmd_recebe_configuracoes"
        Me.cmd_recebe_configuracoes.Size = New System.Drawing.Size(240, 30)
        Me.cmd_recebe_configuracoes.TabIndex = 2
        Me.cmd_recebe_configuracoes.Text = "Receber Configurações"
        Me.cmd_recebe_configuracoes.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(519, 265)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(145, 17)
        Me.Label17.TabIndex = 96
        Me.Label17.Text = "0h desse dia volta 1h"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(262, 265)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(162, 17)
        Me.Label13.TabIndex = 95
        Me.Label13.Text = "0h desse dia avanca 1h"
        '
        'cbo_coletor
        '
        Me.cbo_coletor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_coletor.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_coletor.FormattingEnabled = True
        Me.cbo_coletor.Location = New System.Drawing.Point(204, 51)
        Me.cbo_coletor.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cbo_coletor.Name = "cbo_coletor"
        Me.cbo_coletor.Size = New System.Drawing.Size(179, 31)
        Me.cbo_coletor.TabIndex = 90
        '
        'FRelogio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 23.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1280, 543)
        Me.Controls.Add(Me.frm_grava_funcionario_no_coletor)
        Me.Controls.Add(Me.cbo_coletor)
        Me.Controls.Add(Me.frm_configuracoes_1)
        Me.Controls.Add(Me.frm_foto_coletor)
        Me.Controls.Add(Me.cmd_fechada)
        Me.Controls.Add(Me.cmd_click)
        Me.Controls.Add(Me.cmd_cima)
        Me.Controls.Add(Me.frm_gravar_grupo_funcionarios_no_coletor)
        Me.Controls.Add(Me.frm_ler_dados_dos_funcionarios)
        Me.Controls.Add(Me.cmd_envia_reper)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.cmd_salvar)
        Me.Controls.Add(Me.lab_salvar)
        Me.Controls.Add(Me.lab_funcoes)
        Me.Controls.Add(Me.cbo_funcao_coletor)
        Me.Controls.Add(Me.cmd_con_coletor)
        Me.Controls.Add(Me.txt_coletor_nome)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lab_codigo_coletor)
        Me.Controls.Add(Me.txt_coletor)
        Me.Controls.Add(Me.lab_grupo_coletores)
        Me.Controls.Add(Me.cbo_grupo_coletores)
        Me.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRelogio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Comunicação com os Coletores"
        Me.TopMost = True
        Me.frm_grava_funcionario_no_coletor.ResumeLayout(False)
        Me.frm_grava_funcionario_no_coletor.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frm_foto_coletor.ResumeLayout(False)
        Me.frm_foto_coletor.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frm_ler_dados_dos_funcionarios.ResumeLayout(False)
        Me.frm_ler_dados_dos_funcionarios.PerformLayout()
        Me.frm_gravar_grupo_funcionarios_no_coletor.ResumeLayout(False)
        Me.frm_gravar_grupo_funcionarios_no_coletor.PerformLayout()
        CType(Me.cmd_salvar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmd_cima, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmd_click, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmd_fechada, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frm_configuracoes_1.ResumeLayout(False)
        Me.frm_configuracoes_1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lab_grupo_coletores As System.Windows.Forms.Label
    Friend WithEvents cbo_grupo_coletores As System.Windows.Forms.ComboBox
    Friend WithEvents lab_codigo_coletor As System.Windows.Forms.Label
    Friend WithEvents txt_coletor As System.Windows.Forms.TextBox
    Friend WithEvents cmd_con_coletor As System.Windows.Forms.Button
    Friend WithEvents txt_coletor_nome As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents frm_grava_funcionario_no_coletor As System.Windows.Forms.GroupBox
    Friend WithEvents lab_funcoes As System.Windows.Forms.Label
    Friend WithEvents cbo_funcao_coletor As System.Windows.Forms.ComboBox
    Friend WithEvents frm_foto_coletor As System.Windows.Forms.GroupBox
    Friend WithEvents cmd_salvar As System.Windows.Forms.PictureBox
    Friend WithEvents lab_salvar As System.Windows.Forms.Label
    Friend WithEvents cmd_con_funcionario As System.Windows.Forms.Button
    Friend WithEvents txt_tb_funcionario_nome As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_tb_funcionario_codigo As System.Windows.Forms.TextBox
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmd_envia_reper As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_tb_funcionario_cpf As System.Windows.Forms.TextBox
    Friend WithEvents txt_tb_funcionario_pis As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents frm_ler_dados_dos_funcionarios As System.Windows.Forms.GroupBox
    Friend WithEvents list_dado_usuario As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chk_ordena_por_nome As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_foto_pasta_foto As System.Windows.Forms.Button
    Friend WithEvents cmd_ler_do_coletor As System.Windows.Forms.Button
    Friend WithEvents cmd_grava_coletor As System.Windows.Forms.Button
    Friend WithEvents cmd_grava_pasta_foto As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chk_ordena_por_cpf As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_remover_foto_coletor As System.Windows.Forms.Button
    Friend WithEvents cmd_remover_funcionario_coletor As System.Windows.Forms.Button
    Friend WithEvents frm_gravar_grupo_funcionarios_no_coletor As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbo_tb_usuarioccusto As System.Windows.Forms.ComboBox
    Friend WithEvents lab_qtd As System.Windows.Forms.Label
    Friend WithEvents list_gravar_grupo As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmd_esta_no_coletor As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lab_codigo As System.Windows.Forms.Label
    Friend WithEvents lab_qtde_lidas As System.Windows.Forms.Label
    Friend WithEvents cmd_ini_processar As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lab_gravadas As System.Windows.Forms.Label
    Friend WithEvents cmd_cima As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_click As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_fechada As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_tirar_foto As System.Windows.Forms.Button
    Friend WithEvents frm_configuracoes_1 As System.Windows.Forms.GroupBox
    Friend WithEvents lab_modelo As System.Windows.Forms.Label
    Friend WithEvents cmd_recebe_configuracoes As System.Windows.Forms.Button
End Class
