Partial Class SIFConsulta
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SIFConsulta))
        Me.chk_nao_lista_funcionario_inativo = New System.Windows.Forms.CheckBox()
        Me.fra_folga_diaria = New System.Windows.Forms.GroupBox()
        Me.opt_folga_diaria0 = New System.Windows.Forms.RadioButton()
        Me.opt_folga_diaria1 = New System.Windows.Forms.RadioButton()
        Me.chk_gerar_arquivo = New System.Windows.Forms.CheckBox()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.opt_com0 = New System.Windows.Forms.RadioButton()
        Me.opt_com1 = New System.Windows.Forms.RadioButton()
        Me.opt_func2 = New System.Windows.Forms.RadioButton()
        Me.frm_cracha = New System.Windows.Forms.GroupBox()
        Me.txt_dt_inicio = New System.Windows.Forms.TextBox()
        Me.txt_tb_funcionario_codigo = New System.Windows.Forms.TextBox()
        Me.opt_cracha2 = New System.Windows.Forms.RadioButton()
        Me.opt_cracha0 = New System.Windows.Forms.RadioButton()
        Me.opt_cracha1 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lab_funcionario = New System.Windows.Forms.Label()
        Me.chk_excluir_justificativas = New System.Windows.Forms.CheckBox()
        Me.fra_msg = New System.Windows.Forms.GroupBox()
        Me.cmd_msg = New System.Windows.Forms.Button()
        Me.chk_msg = New System.Windows.Forms.CheckBox()
        Me.Picture3 = New System.Windows.Forms.PictureBox()
        Me.lab_msg = New System.Windows.Forms.Label()
        Me.frm_justificativa = New System.Windows.Forms.GroupBox()
        Me.opt_justificativa1 = New System.Windows.Forms.RadioButton()
        Me.opt_justificativa0 = New System.Windows.Forms.RadioButton()
        Me.chk_fun = New System.Windows.Forms.CheckBox()
        Me.opt_func1 = New System.Windows.Forms.RadioButton()
        Me.opt_func0 = New System.Windows.Forms.RadioButton()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.txt_pesquisa = New System.Windows.Forms.TextBox()
        Me.cmd_pesquisar = New System.Windows.Forms.Button()
        Me.cmd_sair = New System.Windows.Forms.Button()
        Me.lab_nao_tirar = New System.Windows.Forms.Label()
        Me.lab_selecionados = New System.Windows.Forms.Label()
        Me.lab_sem_foto = New System.Windows.Forms.Label()
        Me.lab_pic = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lab_tam = New System.Windows.Forms.Label()
        Me.fra_folga_diaria.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.frm_cracha.SuspendLayout()
        Me.fra_msg.SuspendLayout()
        CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frm_justificativa.SuspendLayout()
        Me.SuspendLayout()
        '
        'chk_nao_lista_funcionario_inativo
        '
        Me.chk_nao_lista_funcionario_inativo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chk_nao_lista_funcionario_inativo.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_nao_lista_funcionario_inativo.Location = New System.Drawing.Point(464, 433)
        Me.chk_nao_lista_funcionario_inativo.Name = "chk_nao_lista_funcionario_inativo"
        Me.chk_nao_lista_funcionario_inativo.Size = New System.Drawing.Size(201, 25)
        Me.chk_nao_lista_funcionario_inativo.TabIndex = 39
        Me.chk_nao_lista_funcionario_inativo.Text = "Listar somente os Ativos"
        Me.chk_nao_lista_funcionario_inativo.Visible = False
        '
        'fra_folga_diaria
        '
        Me.fra_folga_diaria.Controls.Add(Me.opt_folga_diaria0)
        Me.fra_folga_diaria.Controls.Add(Me.opt_folga_diaria1)
        Me.fra_folga_diaria.ForeColor = System.Drawing.Color.Navy
        Me.fra_folga_diaria.Location = New System.Drawing.Point(212, 70)
        Me.fra_folga_diaria.Name = "fra_folga_diaria"
        Me.fra_folga_diaria.Size = New System.Drawing.Size(401, 89)
        Me.fra_folga_diaria.TabIndex = 33
        Me.fra_folga_diaria.TabStop = False
        Me.fra_folga_diaria.Text = "Filtro para listar Folga Diária"
        Me.fra_folga_diaria.Visible = False
        '
        'opt_folga_diaria0
        '
        Me.opt_folga_diaria0.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.opt_folga_diaria0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt_folga_diaria0.ForeColor = System.Drawing.Color.Navy
        Me.opt_folga_diaria0.Location = New System.Drawing.Point(17, 22)
        Me.opt_folga_diaria0.Name = "opt_folga_diaria0"
        Me.opt_folga_diaria0.Size = New System.Drawing.Size(285, 17)
        Me.opt_folga_diaria0.TabIndex = 35
        Me.opt_folga_diaria0.Text = "Listar somente dados dos Grupos"
        '
        'opt_folga_diaria1
        '
        Me.opt_folga_diaria1.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.opt_folga_diaria1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt_folga_diaria1.ForeColor = System.Drawing.Color.Navy
        Me.opt_folga_diaria1.Location = New System.Drawing.Point(17, 49)
        Me.opt_folga_diaria1.Name = "opt_folga_diaria1"
        Me.opt_folga_diaria1.Size = New System.Drawing.Size(259, 19)
        Me.opt_folga_diaria1.TabIndex = 34
        Me.opt_folga_diaria1.Text = "Listar somente dados dos Funcionários"
        '
        'chk_gerar_arquivo
        '
        Me.chk_gerar_arquivo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chk_gerar_arquivo.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_gerar_arquivo.ForeColor = System.Drawing.Color.Navy
        Me.chk_gerar_arquivo.Location = New System.Drawing.Point(10, 343)
        Me.chk_gerar_arquivo.Name = "chk_gerar_arquivo"
        Me.chk_gerar_arquivo.Size = New System.Drawing.Size(299, 19)
        Me.chk_gerar_arquivo.TabIndex = 30
        Me.chk_gerar_arquivo.Text = "Gerar relação em arquivo da internet"
        '
        'Picture1
        '
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Location = New System.Drawing.Point(0, 118)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(116, 120)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Picture1.TabIndex = 26
        Me.Picture1.TabStop = False
        Me.Picture1.Visible = False
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.opt_com0)
        Me.Frame1.Controls.Add(Me.opt_com1)
        Me.Frame1.Location = New System.Drawing.Point(10, 381)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(210, 39)
        Me.Frame1.TabIndex = 22
        Me.Frame1.TabStop = False
        '
        'opt_com0
        '
        Me.opt_com0.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.opt_com0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt_com0.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt_com0.Location = New System.Drawing.Point(8, 11)
        Me.opt_com0.Name = "opt_com0"
        Me.opt_com0.Size = New System.Drawing.Size(100, 24)
        Me.opt_com0.TabIndex = 24
        Me.opt_com0.Text = "Inicia com"
        '
        'opt_com1
        '
        Me.opt_com1.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.opt_com1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt_com1.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt_com1.Location = New System.Drawing.Point(119, 12)
        Me.opt_com1.Name = "opt_com1"
        Me.opt_com1.Size = New System.Drawing.Size(81, 25)
        Me.opt_com1.TabIndex = 23
        Me.opt_com1.Text = "Contém"
        '
        'opt_func2
        '
        Me.opt_func2.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.opt_func2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt_func2.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt_func2.Location = New System.Drawing.Point(480, 471)
        Me.opt_func2.Name = "opt_func2"
        Me.opt_func2.Size = New System.Drawing.Size(134, 24)
        Me.opt_func2.TabIndex = 21
        Me.opt_func2.Text = "Por documento"
        '
        'frm_cracha
        '
        Me.frm_cracha.Controls.Add(Me.txt_dt_inicio)
        Me.frm_cracha.Controls.Add(Me.txt_tb_funcionario_codigo)
        Me.frm_cracha.Controls.Add(Me.opt_cracha2)
        Me.frm_cracha.Controls.Add(Me.opt_cracha0)
        Me.frm_cracha.Controls.Add(Me.opt_cracha1)
        Me.frm_cracha.Controls.Add(Me.Label1)
        Me.frm_cracha.Controls.Add(Me.lab_funcionario)
        Me.frm_cracha.ForeColor = System.Drawing.Color.Navy
        Me.frm_cracha.Location = New System.Drawing.Point(210, 44)
        Me.frm_cracha.Name = "frm_cracha"
        Me.frm_cracha.Size = New System.Drawing.Size(386, 194)
        Me.frm_cracha.TabIndex = 18
        Me.frm_cracha.TabStop = False
        Me.frm_cracha.Text = "Filtro para listar os Crachás"
        Me.frm_cracha.Visible = False
        '
        'txt_dt_inicio
        '
        Me.txt_dt_inicio.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_dt_inicio.Location = New System.Drawing.Point(250, 148)
        Me.txt_dt_inicio.Name = "txt_dt_inicio"
        Me.txt_dt_inicio.Size = New System.Drawing.Size(110, 25)
        Me.txt_dt_inicio.TabIndex = 38
        Me.txt_dt_inicio.Text = "txt_dt_inicio"
        '
        'txt_tb_funcionario_codigo
        '
        Me.txt_tb_funcionario_codigo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_tb_funcionario_codigo.Location = New System.Drawing.Point(180, 103)
        Me.txt_tb_funcionario_codigo.MaxLength = 15
        Me.txt_tb_funcionario_codigo.Name = "txt_tb_funcionario_codigo"
        Me.txt_tb_funcionario_codigo.Size = New System.Drawing.Size(149, 25)
        Me.txt_tb_funcionario_codigo.TabIndex = 28
        '
        'opt_cracha2
        '
        Me.opt_cracha2.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.opt_cracha2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt_cracha2.ForeColor = System.Drawing.Color.Navy
        Me.opt_cracha2.Location = New System.Drawing.Point(17, 74)
        Me.opt_cracha2.Name = "opt_cracha2"
        Me.opt_cracha2.Size = New System.Drawing.Size(180, 18)
        Me.opt_cracha2.TabIndex = 25
        Me.opt_cracha2.Text = "Listar todos os crachás"
        '
        'opt_cracha0
        '
        Me.opt_cracha0.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.opt_cracha0.Checked = True
        Me.opt_cracha0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt_cracha0.ForeColor = System.Drawing.Color.Navy
        Me.opt_cracha0.Location = New System.Drawing.Point(17, 22)
        Me.opt_cracha0.Name = "opt_cracha0"
        Me.opt_cracha0.Size = New System.Drawing.Size(285, 17)
        Me.opt_cracha0.TabIndex = 20
        Me.opt_cracha0.TabStop = True
        Me.opt_cracha0.Text = "Listar somente os crachás que estão livres"
        '
        'opt_cracha1
        '
        Me.opt_cracha1.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.opt_cracha1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt_cracha1.ForeColor = System.Drawing.Color.Navy
        Me.opt_cracha1.Location = New System.Drawing.Point(17, 47)
        Me.opt_cracha1.Name = "opt_cracha1"
        Me.opt_cracha1.Size = New System.Drawing.Size(288, 18)
        Me.opt_cracha1.TabIndex = 19
        Me.opt_cracha1.Text = "Listar somente os que estão sendo utilizados"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(19, 153)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(225, 17)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Data de Inicio maior que Dt.Inicio:"
        '
        'lab_funcionario
        '
        Me.lab_funcionario.AutoSize = True
        Me.lab_funcionario.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lab_funcionario.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_funcionario.Location = New System.Drawing.Point(19, 111)
        Me.lab_funcionario.Name = "lab_funcionario"
        Me.lab_funcionario.Size = New System.Drawing.Size(158, 17)
        Me.lab_funcionario.TabIndex = 29
        Me.lab_funcionario.Text = "Código do Funcionário:"
        '
        'chk_excluir_justificativas
        '
        Me.chk_excluir_justificativas.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chk_excluir_justificativas.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_excluir_justificativas.ForeColor = System.Drawing.Color.Navy
        Me.chk_excluir_justificativas.Location = New System.Drawing.Point(438, 518)
        Me.chk_excluir_justificativas.Name = "chk_excluir_justificativas"
        Me.chk_excluir_justificativas.Size = New System.Drawing.Size(249, 23)
        Me.chk_excluir_justificativas.TabIndex = 17
        Me.chk_excluir_justificativas.Text = "Excluir a justificativa que SERÁ selecionada"
        Me.chk_excluir_justificativas.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fra_msg
        '
        Me.fra_msg.Controls.Add(Me.cmd_msg)
        Me.fra_msg.Controls.Add(Me.chk_msg)
        Me.fra_msg.Controls.Add(Me.Picture3)
        Me.fra_msg.Controls.Add(Me.lab_msg)
        Me.fra_msg.Location = New System.Drawing.Point(206, 25)
        Me.fra_msg.Name = "fra_msg"
        Me.fra_msg.Size = New System.Drawing.Size(420, 161)
        Me.fra_msg.TabIndex = 12
        Me.fra_msg.TabStop = False
        Me.fra_msg.Text = "Mensagem de Alerta"
        '
        'cmd_msg
        '
        Me.cmd_msg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmd_msg.Location = New System.Drawing.Point(338, 98)
        Me.cmd_msg.Name = "cmd_msg"
        Me.cmd_msg.Size = New System.Drawing.Size(68, 28)
        Me.cmd_msg.TabIndex = 15
        Me.cmd_msg.Text = "Continuar"
        '
        'chk_msg
        '
        Me.chk_msg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chk_msg.Location = New System.Drawing.Point(12, 108)
        Me.chk_msg.Name = "chk_msg"
        Me.chk_msg.Size = New System.Drawing.Size(218, 18)
        Me.chk_msg.TabIndex = 14
        Me.chk_msg.Text = "Não exibir mais essa mensagem."
        '
        'Picture3
        '
        Me.Picture3.Image = CType(resources.GetObject("Picture3.Image"), System.Drawing.Image)
        Me.Picture3.Location = New System.Drawing.Point(24, 32)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.Size = New System.Drawing.Size(43, 44)
        Me.Picture3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture3.TabIndex = 13
        Me.Picture3.TabStop = False
        '
        'lab_msg
        '
        Me.lab_msg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lab_msg.Location = New System.Drawing.Point(86, 32)
        Me.lab_msg.Name = "lab_msg"
        Me.lab_msg.Size = New System.Drawing.Size(315, 47)
        Me.lab_msg.TabIndex = 16
        Me.lab_msg.Text = "Mensagem de Alerta"
        '
        'frm_justificativa
        '
        Me.frm_justificativa.Controls.Add(Me.opt_justificativa1)
        Me.frm_justificativa.Controls.Add(Me.opt_justificativa0)
        Me.frm_justificativa.ForeColor = System.Drawing.Color.Navy
        Me.frm_justificativa.Location = New System.Drawing.Point(206, 3)
        Me.frm_justificativa.Name = "frm_justificativa"
        Me.frm_justificativa.Size = New System.Drawing.Size(320, 77)
        Me.frm_justificativa.TabIndex = 9
        Me.frm_justificativa.TabStop = False
        Me.frm_justificativa.Text = "Filtro para listar Justificativas Individuais"
        Me.frm_justificativa.Visible = False
        '
        'opt_justificativa1
        '
        Me.opt_justificativa1.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.opt_justificativa1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt_justificativa1.ForeColor = System.Drawing.Color.Navy
        Me.opt_justificativa1.Location = New System.Drawing.Point(17, 49)
        Me.opt_justificativa1.Name = "opt_justificativa1"
        Me.opt_justificativa1.Size = New System.Drawing.Size(194, 19)
        Me.opt_justificativa1.TabIndex = 11
        Me.opt_justificativa1.Text = "Listar Todos os funcionários"
        '
        'opt_justificativa0
        '
        Me.opt_justificativa0.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.opt_justificativa0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt_justificativa0.ForeColor = System.Drawing.Color.Navy
        Me.opt_justificativa0.Location = New System.Drawing.Point(17, 22)
        Me.opt_justificativa0.Name = "opt_justificativa0"
        Me.opt_justificativa0.Size = New System.Drawing.Size(285, 17)
        Me.opt_justificativa0.TabIndex = 10
        Me.opt_justificativa0.Text = "Listar somente dados do funcionário digitado"
        '
        'chk_fun
        '
        Me.chk_fun.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chk_fun.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_fun.Location = New System.Drawing.Point(254, 434)
        Me.chk_fun.Name = "chk_fun"
        Me.chk_fun.Size = New System.Drawing.Size(184, 25)
        Me.chk_fun.TabIndex = 7
        Me.chk_fun.Text = "Listar centro de custo"
        '
        'opt_func1
        '
        Me.opt_func1.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.opt_func1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt_func1.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt_func1.Location = New System.Drawing.Point(366, 472)
        Me.opt_func1.Name = "opt_func1"
        Me.opt_func1.Size = New System.Drawing.Size(98, 24)
        Me.opt_func1.TabIndex = 5
        Me.opt_func1.Text = "Por nome"
        '
        'opt_func0
        '
        Me.opt_func0.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.opt_func0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt_func0.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt_func0.Location = New System.Drawing.Point(244, 472)
        Me.opt_func0.Name = "opt_func0"
        Me.opt_func0.Size = New System.Drawing.Size(106, 23)
        Me.opt_func0.TabIndex = 4
        Me.opt_func0.Text = "Por código"
        '
        'List1
        '
        Me.List1.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ItemHeight = 19
        Me.List1.Location = New System.Drawing.Point(7, 7)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(336, 327)
        Me.List1.TabIndex = 3
        '
        'txt_pesquisa
        '
        Me.txt_pesquisa.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_pesquisa.Location = New System.Drawing.Point(10, 432)
        Me.txt_pesquisa.Name = "txt_pesquisa"
        Me.txt_pesquisa.Size = New System.Drawing.Size(201, 27)
        Me.txt_pesquisa.TabIndex = 2
        '
        'cmd_pesquisar
        '
        Me.cmd_pesquisar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmd_pesquisar.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_pesquisar.Location = New System.Drawing.Point(38, 465)
        Me.cmd_pesquisar.Name = "cmd_pesquisar"
        Me.cmd_pesquisar.Size = New System.Drawing.Size(100, 26)
        Me.cmd_pesquisar.TabIndex = 1
        Me.cmd_pesquisar.Text = "Pesquisar"
        '
        'cmd_sair
        '
        Me.cmd_sair.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmd_sair.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_sair.Location = New System.Drawing.Point(234, 401)
        Me.cmd_sair.Name = "cmd_sair"
        Me.cmd_sair.Size = New System.Drawing.Size(48, 20)
        Me.cmd_sair.TabIndex = 0
        Me.cmd_sair.Text = "Sair"
        '
        'lab_nao_tirar
        '
        Me.lab_nao_tirar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lab_nao_tirar.Location = New System.Drawing.Point(542, 0)
        Me.lab_nao_tirar.Name = "lab_nao_tirar"
        Me.lab_nao_tirar.Size = New System.Drawing.Size(111, 160)
        Me.lab_nao_tirar.TabIndex = 36
        '
        'lab_selecionados
        '
        Me.lab_selecionados.AutoSize = True
        Me.lab_selecionados.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lab_selecionados.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_selecionados.Location = New System.Drawing.Point(473, 331)
        Me.lab_selecionados.Name = "lab_selecionados"
        Me.lab_selecionados.Size = New System.Drawing.Size(178, 19)
        Me.lab_selecionados.TabIndex = 32
        Me.lab_selecionados.Text = "Não Encontrada a Foto"
        Me.lab_selecionados.Visible = False
        '
        'lab_sem_foto
        '
        Me.lab_sem_foto.AutoSize = True
        Me.lab_sem_foto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lab_sem_foto.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_sem_foto.Location = New System.Drawing.Point(367, 396)
        Me.lab_sem_foto.Name = "lab_sem_foto"
        Me.lab_sem_foto.Size = New System.Drawing.Size(178, 19)
        Me.lab_sem_foto.TabIndex = 31
        Me.lab_sem_foto.Text = "Não Encontrada a Foto"
        Me.lab_sem_foto.Visible = False
        '
        'lab_pic
        '
        Me.lab_pic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lab_pic.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lab_pic.Location = New System.Drawing.Point(5, 379)
        Me.lab_pic.Name = "lab_pic"
        Me.lab_pic.Size = New System.Drawing.Size(590, 5)
        Me.lab_pic.TabIndex = 27
        Me.lab_pic.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Location = New System.Drawing.Point(489, 356)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Label5"
        Me.Label5.Visible = False
        '
        'lab_tam
        '
        Me.lab_tam.AutoSize = True
        Me.lab_tam.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lab_tam.Location = New System.Drawing.Point(557, 356)
        Me.lab_tam.Name = "lab_tam"
        Me.lab_tam.Size = New System.Drawing.Size(50, 16)
        Me.lab_tam.TabIndex = 6
        Me.lab_tam.Text = "Label1"
        Me.lab_tam.Visible = False
        '
        'SIFConsulta
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.ClientSize = New System.Drawing.Size(745, 555)
        Me.Controls.Add(Me.chk_nao_lista_funcionario_inativo)
        Me.Controls.Add(Me.fra_folga_diaria)
        Me.Controls.Add(Me.chk_gerar_arquivo)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.opt_func2)
        Me.Controls.Add(Me.frm_cracha)
        Me.Controls.Add(Me.chk_excluir_justificativas)
        Me.Controls.Add(Me.fra_msg)
        Me.Controls.Add(Me.frm_justificativa)
        Me.Controls.Add(Me.chk_fun)
        Me.Controls.Add(Me.opt_func1)
        Me.Controls.Add(Me.opt_func0)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.txt_pesquisa)
        Me.Controls.Add(Me.cmd_pesquisar)
        Me.Controls.Add(Me.cmd_sair)
        Me.Controls.Add(Me.lab_nao_tirar)
        Me.Controls.Add(Me.lab_selecionados)
        Me.Controls.Add(Me.lab_sem_foto)
        Me.Controls.Add(Me.lab_pic)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lab_tam)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Location = New System.Drawing.Point(2, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SIFConsulta"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sisfor - Consulta"
        Me.fra_folga_diaria.ResumeLayout(False)
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.frm_cracha.ResumeLayout(False)
        Me.frm_cracha.PerformLayout()
        Me.fra_msg.ResumeLayout(False)
        CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frm_justificativa.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chk_nao_lista_funcionario_inativo As System.Windows.Forms.CheckBox
    Friend WithEvents fra_folga_diaria As System.Windows.Forms.GroupBox
    Friend WithEvents opt_folga_diaria0 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_folga_diaria1 As System.Windows.Forms.RadioButton
    Friend WithEvents chk_gerar_arquivo As System.Windows.Forms.CheckBox
    Friend WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents opt_com0 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_com1 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_func2 As System.Windows.Forms.RadioButton
    Friend WithEvents frm_cracha As System.Windows.Forms.GroupBox
    Friend WithEvents txt_dt_inicio As System.Windows.Forms.TextBox
    Friend WithEvents txt_tb_funcionario_codigo As System.Windows.Forms.TextBox
    Friend WithEvents opt_cracha2 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_cracha0 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_cracha1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lab_funcionario As System.Windows.Forms.Label
    Friend WithEvents chk_excluir_justificativas As System.Windows.Forms.CheckBox
    Friend WithEvents fra_msg As System.Windows.Forms.GroupBox
    Friend WithEvents cmd_msg As System.Windows.Forms.Button
    Friend WithEvents chk_msg As System.Windows.Forms.CheckBox
    Friend WithEvents Picture3 As System.Windows.Forms.PictureBox
    Friend WithEvents lab_msg As System.Windows.Forms.Label
    Friend WithEvents frm_justificativa As System.Windows.Forms.GroupBox
    Friend WithEvents opt_justificativa1 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_justificativa0 As System.Windows.Forms.RadioButton
    Friend WithEvents chk_fun As System.Windows.Forms.CheckBox
    Friend WithEvents opt_func1 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_func0 As System.Windows.Forms.RadioButton
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents txt_pesquisa As System.Windows.Forms.TextBox
    Friend WithEvents cmd_pesquisar As System.Windows.Forms.Button
    Friend WithEvents cmd_sair As System.Windows.Forms.Button
    Friend WithEvents lab_nao_tirar As System.Windows.Forms.Label
    Friend WithEvents lab_selecionados As System.Windows.Forms.Label
    Friend WithEvents lab_sem_foto As System.Windows.Forms.Label
    Friend WithEvents lab_pic As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lab_tam As System.Windows.Forms.Label
End Class
