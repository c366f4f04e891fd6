Partial Class SIFConsulta
    Inherits System.Windows.Forms.Form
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
