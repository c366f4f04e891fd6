' Fills the query form's list with the result of one generic lookup, chosen by the kind code in
' the first '|' piece of p_w_tipo. fcon_ssql supplies the SQL for that kind, and fg_sql runs it.
' An If/ElseIf chain then writes a header row, and a dashed separator follows it. A second chain,
' checking the same kind names in the same style, turns each record into one fixed-column text
' row; the "Serviço Externo" kind also gets a totals row. Finally the form is resized and the
' first data row is selected. State is shared through form-level and global fields (w_me_Width,
' w_alinha, w_lin, w_inicio, xx, parm1 to parm3, g_serie, g_acesso, g_tipo_acesso), and ini_proc
' runs before the query while fim_proc closes the work.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Public Class SIFConsulta
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' p_w_tipo is untyped and used only through its first '|' piece, so any text after the first
    ''' '|' is ignored here. Because header and row layouts live in two separate chains keyed by the
    ''' same kind names, adding or renaming a kind means editing both chains, the width choice and,
    ''' where used, w_alinha.
    ''' </summary>
    Public Sub f_select(ByVal p_w_tipo)
        '==================================================================================================================
        'nome.........: f_select(p_w_tipo)
        'finalidade..: preencher a List com as informacoes selecionada
        '==================================================================================================================
        Dim Rst_query As Recordset
        ' Second recordset for per-row lookups, in the "cracha" and "Serviço Externo" branches. It
        ' is opened and closed inside a single loop pass, so it never stays open across rows.
        Dim Rst_fun As Recordset
        ' In VB.NET the trailing As String applies to every name in the list, so all seven of
        ' these are Strings, not Objects.
        Dim ssql, x_ssql, x_parametro, x_resp, x_cabecalho, x_texto, x_cod_proc As String
        Dim x_cont As Integer
        Dim w_qt_aux As Long
        ' Running minute totals for the "Serviço Externo" report, printed in the final totals row.
        ' As Long locals they start at 0 on every call, so totals never carry over between calls.
        Dim w_qt_car_fora, w_qt_car_dentro, w_qt_car_IS As Long
        ' w_num_aux collects the text of the row being built. w_num_aux2 and w_num_aux3 hold
        ' single converted cell values before they are appended.
        Dim w_num_aux, w_num_aux2, w_num_aux3 As String
        Dim w_num_c As String
        ' w_data_ini and w_ent hold the start and end date-time texts of a "Serviço Externo" pair,
        ' later given to DateDiff.
        Dim w_data_ini, w_ent, w_tipo_reg As String
        ' These four start empty. x_parametro and x_cabecalho are then handed to fcon_ssql
        ' together with the kind code.
        x_texto = ""
        x_cabecalho = ""
        x_parametro = ""
        x_ssql = ""

        '==========buscar a consgulta======================================================================================
        x_cod_proc = piece(p_w_tipo, 1, "|")
        ' w_inicio is reset before the list is rebuilt. It is set to "sim" again only for the
        ' moment the first data row is selected at the end.
        w_inicio = "nao"
        ' An empty SQL text means fcon_ssql has no query for this kind, which is tested right
        ' after.
        x_ssql = fcon_ssql(x_cod_proc, x_parametro, x_cabecalho)
        '======================================================================================================================
        If x_ssql = "" Then
            ProcG_Msg("pesquisa nao cadastrada")
            Exit Sub
        End If

        ' Clearing AcceptButton means Enter no longer triggers a default button on this form.
        AcceptButton = Nothing
        ' ini_proc(Me) is paired with fim_proc(Me, "") at the very end of this method. Any new
        ' exit added after this point should also reach fim_proc.
        ini_proc(Me)
        ' The second argument of fg_sql is a descriptive label passed with the query. Rst_query
        ' stays open until the Close near the end of the method.
        Rst_query = fg_sql(x_ssql, "Selecionar consulta generica")
        lab_selecionados.Visible = False
        ' xx is emptied here and again after each "Reserva" row. The header text from fcon_ssql is
        ' discarded, so only the header built below is shown.
        xx = ""
        x_cabecalho = ""
        ' Clearing the list first keeps the header at index 0 and the separator at index 1. The
        ' selection step at the end depends on that layout.
        List1.Items.Clear()
        ' Default form width. Kinds whose header branch sets no width keep 467: "Grupo C.Custo",
        ' "folga", "horario", "parametro", "cesta", "vale", "usuario", "grupo usuario",
        ' "Restaurante" and the final fallback.
        w_me_Width = 467
        ' The controls below the list are stacked from its bottom edge. Example: List1.Top 10 and
        ' Height 300 put the checkbox at 320 and lab_selecionados on the same line.
        chk_gerar_arquivo.Top = List1.Top + List1.Height + 10
        chk_gerar_arquivo.Left = List1.Left
        lab_selecionados.Top = chk_gerar_arquivo.Top

        ' Frame1 sits 15 below the checkbox and txt_pesquisa 5 below Frame1. cmd_sair goes 25 to
        ' the right of Frame1 and cmd_pesquisar 3.33 below the search box.
        Frame1.Top = chk_gerar_arquivo.Top + chk_gerar_arquivo.Height + 15
        txt_pesquisa.Top = Frame1.Top + Frame1.Height + 5
        cmd_sair.Left = Frame1.Left + Frame1.Width + 25
        cmd_sair.Top = Frame1.Top + 5
        cmd_pesquisar.Left = txt_pesquisa.Left + 5
        cmd_pesquisar.Top = txt_pesquisa.Top + txt_pesquisa.Height + 3.3333333333333335

        ' chk_fun and the inactive-employee checkbox line up with cmd_sair, each 15 to the right
        ' of the previous control. The two option buttons go 15 below chk_fun, side by side.
        chk_fun.Top = cmd_sair.Top
        chk_fun.Left = cmd_sair.Left + cmd_sair.Width + 15
        chk_nao_lista_funcionario_inativo.Top = cmd_sair.Top
        chk_nao_lista_funcionario_inativo.Left = chk_fun.Left + chk_fun.Width + 15

        opt_func0.Top = chk_fun.Top + chk_fun.Height + 15
        opt_func0.Left = chk_fun.Left
        opt_func1.Top = chk_fun.Top + chk_fun.Height + 15
        opt_func1.Left = opt_func0.Left + opt_func0.Width + 15

        ' Each branch adds exactly one header item and may set w_alinha and w_me_Width. Its column
        ' order and sizes must match the row branch of the same name in the loop below, or columns
        ' will not line up under their titles.
        If x_cod_proc = "Grupo C.Custo" Then
            List1.Items.Add(" Grupo centro custo")
        ElseIf x_cod_proc = "Grupo Coletores de Acesso" Then
            ' For this kind, and for "apartamento", "Autorizações" and the three "Tabela de"
            ' kinds, the header text comes from fcon_cab instead of being built here.
            x_cabecalho = fcon_cab(x_cod_proc)
            List1.Items.Add(x_cabecalho)
            w_me_Width = 600
        ElseIf x_cod_proc = "Afastamento" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Dt.Início", 5, "c")
            x_cabecalho = x_cabecalho & f_tam("Dt. Fim", 8, "c")
            x_cabecalho = x_cabecalho & f_tam("Seq.", 1, "c")
            x_cabecalho = x_cabecalho & f_tam("Funcionário", 1, "e")
            ' w_alinha keeps one letter per column, separated by '|', using the same "e"/"c" codes
            ' given to f_tam. It is a shared field, and kinds that do not set it keep the value
            ' left by an earlier call.
            w_alinha = "e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 633
        ElseIf x_cod_proc = "apartamento" Then
            x_cabecalho = fcon_cab(x_cod_proc)
            List1.Items.Add(x_cabecalho)
            w_me_Width = 600
        ElseIf x_cod_proc = "Autorizações" Then
            x_cabecalho = fcon_cab(x_cod_proc)
            List1.Items.Add(x_cabecalho)
            w_me_Width = 733
        ElseIf x_cod_proc = "coletor" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("ID Relógio", 7, "e")
            x_cabecalho = x_cabecalho & f_tam("Modelo", 7, "e")
            x_cabecalho = x_cabecalho & f_tam("Tipo Controle", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Número do REP", 8, "c")
            x_cabecalho = x_cabecalho & f_tam("Número do IP", 16, "c")
            List1.Items.Add(x_cabecalho)
            w_me_Width = 600
        ElseIf x_cod_proc = "cartao-funcionario" Then
            ' chk_fun adds the third column here. The row branch checks the same checkbox, and
            ' nothing in this method changes it, so header and rows agree.
            If chk_fun.Checked = True Then
                x_cabecalho = ""
                x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
                x_cabecalho = x_cabecalho & f_tam("Nome", 25, "e")
                x_cabecalho = x_cabecalho & f_tam("centro de custo", 10, "e")
                w_alinha = "e|e|e|"
                List1.Items.Add(x_cabecalho)
                w_me_Width = 600
            Else
                x_cabecalho = ""
                x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
                x_cabecalho = x_cabecalho & f_tam("Nome", 25, "e")
                w_alinha = "e|e|"
                List1.Items.Add(x_cabecalho)
                w_me_Width = 400
            End If
        ElseIf x_cod_proc = "cracha" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Cód.Crachá", 1, "e")
            x_cabecalho = x_cabecalho & f_tam("Data-hora Inicio", 11, "c")
            x_cabecalho = x_cabecalho & f_tam("Data-hora fim", 12, "c")
            ' The last header title depends on the globals. A g_tipo_acesso of "condominio" wins
            ' first. Otherwise parm3 "9999" gives "Funcionário" or "Visitante" depending on the
            ' second '|' piece of g_serie. Any other parm3 gives "Funcionário".
            If g_tipo_acesso = "condominio" Then
                x_cabecalho = x_cabecalho & f_tam("Prestador de Serviço", 15, "e")
            ElseIf parm3 = "9999" Then
                If piece(g_serie, 2, "|") = "GARRETRA" Then
                    x_cabecalho = x_cabecalho & f_tam("Funcionário", 15, "e")
                Else
                    x_cabecalho = x_cabecalho & f_tam("Visitante", 15, "e")
                End If
            Else
                x_cabecalho = x_cabecalho & f_tam("Funcionário", 15, "e")
            End If
            w_alinha = "e|c|c|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 653
        ElseIf x_cod_proc = "Todos com permissão de acesso" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Código", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam("Documento", 15, "e")
            w_alinha = "e|e|e"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 600
        ElseIf x_cod_proc = "Cadastro Geral do Condominio" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Apto", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 40, "e")
            x_cabecalho = x_cabecalho & f_tam("Código", 10, "e")
            w_alinha = "e|e|e"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 600
        ElseIf x_cod_proc = "Empregado do Apto" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Código", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam("Documento", 15, "e")
            x_cabecalho = x_cabecalho & f_tam("Apto", 5, "e")
            w_alinha = "e|e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 633
        ElseIf x_cod_proc = "Empregado do Aptoacesso" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Nome", 27, "e")
            x_cabecalho = x_cabecalho & f_tam("Documento", 15, "e")
            x_cabecalho = x_cabecalho & f_tam("Código", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Apto", 5, "e")
            w_alinha = "e|e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 633
        ElseIf x_cod_proc = "Empregado do Aptorg" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Documento", 15, "e")
            x_cabecalho = x_cabecalho & f_tam("Código", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 27, "e")
            x_cabecalho = x_cabecalho & f_tam("Apto", 5, "e")
            w_alinha = "e|e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 633
        ElseIf x_cod_proc = "Morador" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Apartamento", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Ramal", 5, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam(" Tipo do Acesso ", 17, "c")
            x_cabecalho = x_cabecalho & f_tam("Docuemnto", 15, "c")
            w_alinha = "e|e|e|c|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 633
        ElseIf x_cod_proc = "Moradoracesso" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam("Ramal", 5, "e")
            x_cabecalho = x_cabecalho & f_tam("Apartamento", 9, "e")
            x_cabecalho = x_cabecalho & f_tam(" Tipo do Acesso ", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Código", 5, "e")
            w_alinha = "e|e|e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 633

        ElseIf x_cod_proc = "Ordem de Servico Interna" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Nro. OS", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Data de Início", 15, "e")
            x_cabecalho = x_cabecalho & f_tam("Data Fim", 15, "e")
            x_cabecalho = x_cabecalho & f_tam("Prestador Interno", 35, "e")
            w_alinha = "e|c|c|e"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 667

        ElseIf x_cod_proc = "Placa de Veiculo" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Código", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam("Placa", 15, "e")
            x_cabecalho = x_cabecalho & f_tam("Apartamento", 9, "e")
            w_alinha = "e|e|e|e"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 667
        ElseIf x_cod_proc = "Prestador de Serviço" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Código", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam("Documento", 15, "e")
            w_alinha = "e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 600
        ElseIf x_cod_proc = "Prestador de Serviço Interno" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Código", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam("Documento", 15, "e")
            w_alinha = "e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 600
        ElseIf x_cod_proc = "Prestador de Serviçoacesso" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam("Documento", 15, "e")
            x_cabecalho = x_cabecalho & f_tam("Código", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Empresa", 10, "e")
            w_alinha = "e|e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 733
        ElseIf x_cod_proc = "Prestador de Serviçorg" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Documento", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Código", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam("Empresa", 11, "e")
            w_alinha = "e|e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 733
        ElseIf x_cod_proc = "folga" Then
            w_alinha = "e|"
            List1.Items.Add(" Nome da Folga")
        ElseIf x_cod_proc = "folgas_por_periodo" Then

            x_cabecalho = ""
            ' parm1 and parm2 pick the column set. If both are filled, both blocks are appended,
            ' so the header has ten titles. If both are empty, the mixed "Grupo/Func." layout is
            ' used.
            If parm1 <> "" Then
                x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
                x_cabecalho = x_cabecalho & f_tam("Nome", 20, "e")
                x_cabecalho = x_cabecalho & f_tam("Data Inicial", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Data Final", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Tipo da Folga", 9, "c")
            End If
            If parm2 <> "" Then
                x_cabecalho = x_cabecalho & f_tam("Grupo", 20, "e")
                ' The blank 11-wide title keeps the group layout the same width as the
                ' code-plus-name layout, so the date columns line up in either case.
                x_cabecalho = x_cabecalho & f_tam(" ", 11, "e")
                x_cabecalho = x_cabecalho & f_tam("Data Inicial", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Data Final", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Tipo da Folga", 9, "c")
            End If
            If parm1 = "" And parm2 = "" Then
                x_cabecalho = x_cabecalho & f_tam("Grupo/Func.", 20, "e")
                x_cabecalho = x_cabecalho & f_tam("Nome", 20, "e")
                x_cabecalho = x_cabecalho & f_tam("Data Inicial", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Data Final", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Tipo da Folga", 9, "c")
            End If
            w_alinha = "e|e|c|c|c|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 700
        ElseIf x_cod_proc = "folgas_diarias" Then

            x_cabecalho = ""
            ' Same three-way choice as "folgas_por_periodo", but with no "Data Final" column. The
            ' widths 11/20 and 20/11 again add up to the same 31 before the dates.
            If parm1 <> "" Then
                x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
                x_cabecalho = x_cabecalho & f_tam("Nome", 20, "e")
                x_cabecalho = x_cabecalho & f_tam("Data Inicial", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Tipo da Folga", 9, "c")
            End If
            If parm2 <> "" Then
                x_cabecalho = x_cabecalho & f_tam("Grupo", 20, "e")
                x_cabecalho = x_cabecalho & f_tam(" ", 11, "e")
                x_cabecalho = x_cabecalho & f_tam("Data Inicial", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Tipo da Folga", 9, "c")
            End If
            If parm1 = "" And parm2 = "" Then
                x_cabecalho = x_cabecalho & f_tam("Grupo/Func.", 20, "e")
                x_cabecalho = x_cabecalho & f_tam("Nome", 20, "e")
                x_cabecalho = x_cabecalho & f_tam("Data Inicial", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Tipo da Folga", 9, "c")
            End If
            w_alinha = "e|e|c|c|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 653

        ElseIf x_cod_proc = "funcionario" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam("RG", 10, "e")
            If chk_fun.Checked = True Then
                x_cabecalho = x_cabecalho & f_tam("Centro de Custo", 15, "e")
            End If
            ' g_acesso equal to "acesso" adds the telephone column. The row branch uses the same
            ' test to add the matching cell.
            If g_acesso = "acesso" Then
                x_cabecalho = x_cabecalho & f_tam("Telefone", 10, "e")
            End If
            w_alinha = "e|e|e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 733
        ElseIf x_cod_proc = "funcionarioTODOS" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam("RG", 10, "e")
            If chk_fun.Checked = True Then
                x_cabecalho = x_cabecalho & f_tam("Centro de Custo", 15, "e")
            End If

            If g_acesso = "acesso" Then
                x_cabecalho = x_cabecalho & f_tam("Telefone", 10, "e")
            End If
            w_alinha = "e|e|e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 660

        ElseIf x_cod_proc = "funcionarioacesso" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Nome", 27, "e")
            x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
            x_cabecalho = x_cabecalho & f_tam("Campo Adicional B", 20, "e")
            w_alinha = "e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 500
        ElseIf x_cod_proc = "funcionariorg" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Documento", 18, "e")
            x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 27, "e")
            w_alinha = "e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 600
        ElseIf x_cod_proc = "horario" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Nome", 18, "e")
            w_alinha = "e|"
            List1.Items.Add(x_cabecalho)
        ElseIf x_cod_proc = "horario_dia" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Data Inicio", 6, "c")
            x_cabecalho = x_cabecalho & f_tam("Data Final", 6, "c")
            x_cabecalho = x_cabecalho & f_tam("Seq.", 3, "c")
            x_cabecalho = x_cabecalho & f_tam("Grupo", 15, "e")
            x_cabecalho = x_cabecalho & f_tam("Centro Custo", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Funcionário", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Horário", 15, "e")
            x_cabecalho = x_cabecalho & f_tam("Semana", 6, "c")
            x_cabecalho = x_cabecalho & f_tam("Ativo", 6, "c")
            w_alinha = "c|c|c|e|e|e|e|c|c|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 933
        ElseIf x_cod_proc = "id_relogio" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Tipo de Controle", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome do Período", 11, "e")
            x_cabecalho = x_cabecalho & f_tam("H.Inicial", 6, "e")
            x_cabecalho = x_cabecalho & f_tam("H.Final", 6, "e")
            x_cabecalho = x_cabecalho & f_tam("Vl.Unitário", 6, "e")
            x_cabecalho = x_cabecalho & f_tam("Vl.Demais", 6, "e")
            w_alinha = "e|e|e|e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 573
        ElseIf x_cod_proc = "id_relogio1" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("ID. Relógio", 10, "c")
            x_cabecalho = x_cabecalho & f_tam("Nome do Relógio", 16, "e")
            x_cabecalho = x_cabecalho & f_tam("Tipo de Controle", 10, "c")
            w_alinha = "c|e|c|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 400

        ElseIf x_cod_proc = "inibir banco de horas" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 20, "e")
            x_cabecalho = x_cabecalho & f_tam("Data Inicial", 9, "c")
            x_cabecalho = x_cabecalho & f_tam("Data Final", 9, "c")
            ' A single 20-wide title covers four flag cells. The row branch writes those cells as
            ' literal "sim"/"nao" texts, not through f_tam.
            x_cabecalho = x_cabecalho & f_tam("Extra   Atraso    Falta   DSR", 20, "e")
            w_alinha = "e|e|c|c|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 653
        ElseIf x_cod_proc = "inibir_marcacoes_periodo" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 20, "e")
            x_cabecalho = x_cabecalho & f_tam("Data Inicial", 9, "c")
            x_cabecalho = x_cabecalho & f_tam("H.Inicial", 6, "e")
            x_cabecalho = x_cabecalho & f_tam("Tipo do Controle", 9, "c")
            w_alinha = "e|e|c|e|c|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 653
        ElseIf x_cod_proc = "justificativa" Or x_cod_proc = "justificativa coletiva" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Nome Justificativa", 18, "e")
            x_cabecalho = x_cabecalho & f_tam("Motivo", 13, "e")
            If x_cod_proc = "justificativa" Then
                x_cabecalho = x_cabecalho & f_tam("Funcionário", 16, "e")
            Else
                x_cabecalho = x_cabecalho & f_tam("Grupo", 16, "e")
            End If
            ' Both date titles sit in one header cell because the row branch joins the two dates
            ' into one cell as well.
            x_cabecalho = x_cabecalho & f_tam("Dt.Início        Dt. Fim", 1, "c")
            w_alinha = "e|e|e|c|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 633
        ElseIf x_cod_proc = "Observacao_por_periodo" Then
            x_cabecalho = ""
            If parm1 <> "" Then
                x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
                x_cabecalho = x_cabecalho & f_tam("Nome", 20, "e")
                x_cabecalho = x_cabecalho & f_tam("Data Inicial", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Data Final", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Observação", 9, "c")
            End If
            If parm2 <> "" Then

                x_cabecalho = x_cabecalho & f_tam("Grupo", 20, "e")
                x_cabecalho = x_cabecalho & f_tam(" ", 11, "e")
                x_cabecalho = x_cabecalho & f_tam("Data Inicial", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Data Final", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Observação", 9, "c")
            End If
            If parm1 = "" And parm2 = "" Then

                x_cabecalho = x_cabecalho & f_tam("Grupo/Func.", 20, "e")
                x_cabecalho = x_cabecalho & f_tam("Nome", 20, "e")
                x_cabecalho = x_cabecalho & f_tam("Data Inicial", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Data Final", 9, "c")
                x_cabecalho = x_cabecalho & f_tam("Observação", 9, "c")
            End If
            w_alinha = "e|e|c|c|c|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 700
        ElseIf x_cod_proc = "parametro" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Nome", 18, "e")
            w_alinha = "e|"
            List1.Items.Add(x_cabecalho)
        ElseIf x_cod_proc = "cesta" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Nome", 18, "e")
            w_alinha = "e|"
            List1.Items.Add(x_cabecalho)
        ElseIf x_cod_proc = "vale" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Nome", 18, "e")
            w_alinha = "e|"
            List1.Items.Add(x_cabecalho)
        ElseIf x_cod_proc = "usuario" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Usuário", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 20, "e")
            w_alinha = "e|e|"
            List1.Items.Add(x_cabecalho)
        ElseIf x_cod_proc = "grupo usuario" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Grupo de acesso", 10, "e")
            w_alinha = "e|"
            List1.Items.Add(x_cabecalho)
        ElseIf x_cod_proc = "Reserva" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Tipo da Reserva", 20, "e")
            x_cabecalho = x_cabecalho & f_tam("   Status   ", 4, "e")
            x_cabecalho = x_cabecalho & f_tam("Data Inicial", 6, "c")
            x_cabecalho = x_cabecalho & f_tam("Data Final", 6, "c")
            x_cabecalho = x_cabecalho & f_tam("Apartamento - Morador", 30, "e")
            w_alinha = "e|e|c|c|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 800
        ElseIf x_cod_proc = "Reserva do Apartamento" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Tipo da Reserva", 20, "e")
            x_cabecalho = x_cabecalho & f_tam("   Status   ", 4, "e")
            x_cabecalho = x_cabecalho & f_tam("Data Inicial", 6, "c")
            x_cabecalho = x_cabecalho & f_tam("Data Final", 6, "c")
            x_cabecalho = x_cabecalho & f_tam("Morador", 30, "e")
            w_alinha = "e|e|c|c|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 767

        ElseIf x_cod_proc = "Restaurante" Then
            ' The "Restaurante" header is a fixed literal spaced by hand, not built with f_tam, to
            ' sit over two 20-wide cells.
            List1.Items.Add("Nome do Controle                                    Tipo Controle")
        ElseIf x_cod_proc = "Serviço Externo" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Código", 6, "e")
            x_cabecalho = x_cabecalho & f_tam(" Dia ", 6, "e")
            x_cabecalho = x_cabecalho & f_tam(" Data Inicio  ", 6, "e")
            x_cabecalho = x_cabecalho & f_tam(" Data Fim     ", 6, "e")
            x_cabecalho = x_cabecalho & f_tam("  Total     ", 4, "e")
            x_cabecalho = x_cabecalho & f_tam(" Dentro  ", 4, "e")
            x_cabecalho = x_cabecalho & f_tam("    Fora", 4, "e")
            x_cabecalho = x_cabecalho & f_tam("    Tipo    ", 4, "e")
            w_alinha = "e|e|c|c|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 667

        ElseIf x_cod_proc = "Tabela de Data" Then
            x_cabecalho = fcon_cab(x_cod_proc)
            List1.Items.Add(x_cabecalho)
            w_me_Width = 767
        ElseIf x_cod_proc = "Tabela de Feriados" Then
            x_cabecalho = fcon_cab(x_cod_proc)
            List1.Items.Add(x_cabecalho)
            w_me_Width = 767

        ElseIf x_cod_proc = "Tabela de Sirene" Then
            x_cabecalho = fcon_cab(x_cod_proc)
            List1.Items.Add(x_cabecalho)
            w_me_Width = 767

        ElseIf x_cod_proc = "visitante" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Código", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam("Documento", 15, "e")
            w_alinha = "e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 500
        ElseIf x_cod_proc = "visitanteacesso" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            x_cabecalho = x_cabecalho & f_tam("Documento", 11, "e")
            x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
            w_alinha = "e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 600
        ElseIf x_cod_proc = "visitanterg" Then
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Documento", 11, "e")
            x_cabecalho = x_cabecalho & f_tam("Código", 11, "e")
            x_cabecalho = x_cabecalho & f_tam("Nome", 35, "e")
            w_alinha = "e|e|e|"
            List1.Items.Add(x_cabecalho)
            w_me_Width = 400
        Else                  'tabela
            x_cabecalho = ""
            x_cabecalho = x_cabecalho & f_tam("Código", 10, "e")
            x_cabecalho = x_cabecalho & f_tam("Descrição", 20, "e")
            w_alinha = "e|e|"
            List1.Items.Add(x_cabecalho)

        End If

        ' The separator is a run of dashes 100 characters longer than the header. Example: a
        ' 60-character header gives Space(160), every space becomes "-", and f_tam receives 160
        ' dashes with a size of 160.
        List1.Items.Add(f_tam(Replace(Space(Len(x_cabecalho) + 100), " ", "-"), Len(x_cabecalho) + 100, "e"))
        ' w_lin is a shared field, reset on every call, that counts the records read from the
        ' result.
        w_lin = 0

        ' Each pass formats the current record and ends with MoveNext. The "Serviço Externo"
        ' branch may also advance the cursor itself inside the pass.
        Do While Rst_query.EOF = False
            w_lin = w_lin + 1
            ' Row cap: "cracha" stops after 1000 records, every other kind after 10000. The check
            ' runs after the increment, so the 1001st "cracha" record is never shown.
            If w_lin > IIf(x_cod_proc = "cracha", 1000, 10000) Then
                Exit Do
            End If
            If x_cod_proc = "cracha" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Fg_rec_strg(Rst_query.Fields(1).Value, "dd/MM/yyyy HH:mm:ss"), 11, "c")
                ' A record whose end value equals this fixed date-time text gets a blank 15-wide
                ' cell instead of a formatted date.
                If Rst_query.Fields(2).Value = "01/01/2029 23:59:00" Then
                    w_num_aux = w_num_aux & f_tam("               ", 15, "c")
                Else
                    w_num_aux = w_num_aux & f_tam(Fg_rec_strg(Rst_query.Fields(2).Value, "dd/MM/yyyy HH:mm:ss"), 11, "c")
                End If
                ' The fourth column has three forms. For this g_serie value with parm3 "9999", the
                ' name comes from tb_funcionario. For this g_serie value with another parm3, it is
                ' fields 3 and 4 in a 15-wide cell. In all other cases, fields 3 and 4 are
                ' appended without f_tam.
                If piece(g_serie, 2, "|") = "GARRETRA" Then
                    If parm3 = "9999" Then
                        ssql = "         select  tb_funcionario_nome "
                        ssql = ssql & "    from  tb_funcionario      "
                        ' One extra query runs for every shown record, up to 1000. The value of
                        ' field 5 is joined directly into the SQL text.
                        ssql = ssql & "   where  tb_funcionario_codigo = " & Rst_query.Fields(5).Value
                        Rst_fun = fg_sql(ssql, "consulta funcionario")
                        w_num_aux = w_num_aux & f_tam(Rst_fun.Fields("tb_funcionario_nome").Value & " - " & Rst_query.Fields(5).Value, 15, "e")
                        ' Rst_fun is closed in the same pass so the next record can reuse the
                        ' variable.
                        Rst_fun.Close()
                    Else
                        w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value & " - " & Rst_query.Fields(4).Value, 15, "e")
                    End If
                Else
                    w_num_aux = w_num_aux & Rst_query.Fields(3).Value & " - " & Rst_query.Fields(4).Value
                End If
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "coletor" Then
                w_num_aux = ""
                ' f_Null wraps every field here, because coletor columns can be empty in the
                ' database.
                w_num_aux = w_num_aux & f_tam(f_Null(Rst_query.Fields(0).Value), 7, "e")
                w_num_aux = w_num_aux & f_tam(f_Null(Rst_query.Fields(1).Value), 7, "e")
                w_num_aux = w_num_aux & f_tam(f_Null(Rst_query.Fields(2).Value), 10, "e")
                w_num_aux = w_num_aux & f_tam(f_Null(Rst_query.Fields(3).Value), 8, "c")
                ' Field 4 packs several '|' pieces. Only pieces 1 and 5 are shown, each as an
                ' 8-wide centered cell.
                w_num_aux = w_num_aux & f_tam(piece(f_Null(Rst_query.Fields(4).Value), 1, "|"), 8, "c")
                w_num_aux = w_num_aux & f_tam(piece(f_Null(Rst_query.Fields(4).Value), 5, "|"), 8, "c")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Grupo Coletores de Acesso" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 10, "e")
                ' The second '|' piece of field 2 becomes "Sim" only when it is exactly "1".
                ' Anything else, including an empty piece, shows "Não".
                w_num_aux2 = IIf(piece(Rst_query.Fields(2).Value, 2, "|") = "1", "Sim", "Não")
                w_num_aux = w_num_aux & f_tam(w_num_aux2, 15, "c")
                List1.Items.Add(w_num_aux)

            ElseIf x_cod_proc = "Afastamento" Then
                ' The end date is formatted first so it can be compared as text. A record holding
                ' this fixed short-date value shows a blank end cell.
                w_num_aux2 = Fg_rec_strg(Rst_query.Fields(3).Value, "dd/MM/yy")
                If w_num_aux2 = "01/03/00" Then
                    w_num_aux2 = "          "
                End If
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Fg_rec_strg(Rst_query.Fields(2).Value, "dd/MM/yy"), 5, "c")
                w_num_aux = w_num_aux & f_tam(w_num_aux2, 8, "c")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(4).Value, 1, "e")
                ' The employee cell joins field 0 and field 1 with "-". Example: "15" and "ANA"
                ' give "15-ANA".
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value & "-" & Rst_query.Fields(1).Value, 5, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "apartamento" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 8, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 11, "e")
                ' Only the text "1" counts as active. Any other value, including an empty one,
                ' shows "Nao Ativo".
                w_num_aux2 = IIf(Rst_query.Fields(4).Value = "1", "Ativo", "Nao Ativo")
                w_num_aux = w_num_aux & f_tam(w_num_aux2, 1, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Autorizações" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 6, "e")
                ' Status mapping: "0" gives "não iniciado", "1" gives "iniciado", and every other
                ' value falls through to "cancelado".
                If Rst_query.Fields(1).Value = "0" Then
                    w_num_aux2 = "não iniciado"
                ElseIf Rst_query.Fields(1).Value = "1" Then
                    w_num_aux2 = "iniciado"
                Else
                    w_num_aux2 = "cancelado"
                End If
                w_num_aux = w_num_aux & f_tam(w_num_aux2, 5, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 9, "e")
                w_num_aux = w_num_aux & f_tam(Fg_rec_strg(Rst_query.Fields(3).Value, "dd/MM/yy"), 5, "e")
                w_num_aux = w_num_aux & f_tam(Fg_rec_strg(Rst_query.Fields(4).Value, "dd/MM/yy"), 5, "e")
                ' The last cell puts field 6 before field 5, joined with "-", in a 30-wide cell.
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(6).Value & "-" & Rst_query.Fields(5).Value, 30, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "cartao-funcionario" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 25, "e")
                If chk_fun.Checked = True Then
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 10, "e")
                End If
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Todos com permissão de acesso" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")

                ' The name gets a suffix chosen by field 3: "9999" adds "visitante", "9996" adds
                ' "empregado", and "9997" adds "prestador" or "corretor" depending on whether
                ' field 4 is "1". Any other value leaves the name as it is.
                x_texto = CStr(Rst_query.Fields(1).Value)
                If Rst_query.Fields(3).Value = "9999" Then
                    x_texto = x_texto & " \ visitante"
                ElseIf Rst_query.Fields(3).Value = "9997" Then
                    If Rst_query.Fields(4).Value = "1" Then
                        x_texto = x_texto & " \ prestador"
                    Else
                        x_texto = x_texto & " \ corretor"
                    End If
                ElseIf Rst_query.Fields(3).Value = "9996" Then
                    x_texto = x_texto & " \ empregado"
                End If
                w_num_aux = w_num_aux & f_tam(x_texto, 35, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 15, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Cadastro Geral do Condominio" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")
                x_texto = CStr(Rst_query.Fields(1).Value)
                ' Val runs first. Any value below 9000, including non-numeric text (Val gives 0),
                ' is labelled funcionario. Example: "12" becomes funcionario, and "9998" passes
                ' the first test and matches morador.
                If Val(Rst_query.Fields(2).Value) < 9000 Then
                    x_texto = x_texto & " \ funcionario"
                ElseIf Rst_query.Fields(2).Value = "9996" Then
                    x_texto = x_texto & " \ empregado"
                ElseIf Rst_query.Fields(2).Value = "9997" Then
                    If Rst_query.Fields(3).Value = "1" Then
                        x_texto = x_texto & " \ prestador"
                    Else
                        x_texto = x_texto & " \ corretor"
                    End If
                ElseIf Rst_query.Fields(2).Value = "9998" Then
                    x_texto = x_texto & " \ morador"
                ElseIf Rst_query.Fields(2).Value = "9999" Then
                    x_texto = x_texto & " \ visitante"
                End If

                w_num_aux = w_num_aux & f_tam(x_texto, 40, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(4).Value, 10, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Empregado do Apto" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 35, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 15, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 5, "e")
                List1.Items.Add(w_num_aux)

            ElseIf x_cod_proc = "Empregado do Aptoacesso" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 27, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 15, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 5, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Empregado do Aptorg" Then
                w_num_aux = ""
                ' The rg variant reads fields in the order 0, 2, 1, 3, so the document comes first
                ' and the code second, matching its header.
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 15, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 27, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 5, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Morador" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 5, "e")
                ' All "-" characters are removed from field 2 before it is joined with field 3 by
                ' " - ". This keeps the added separator the only dash in the cell.
                x_texto = Replace(Rst_query.Fields(2).Value, "-", "")
                w_num_aux = w_num_aux & f_tam(x_texto & " - " & Rst_query.Fields(3).Value, 35, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(4).Value, 17, "c")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(5).Value, 15, "c")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Moradoracesso" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 35, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 5, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 9, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(4).Value, 11, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Ordem de Servico Interna" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 9, "e")

                ' An empty end value is replaced by spaces. This keeps the 9-wide cell blank
                ' instead of passing an empty text.
                x_texto = IIf(f_Null(Rst_query.Fields(2).Value) = "", "                                   ", f_Null(Rst_query.Fields(2).Value))
                w_num_aux = w_num_aux & f_tam(x_texto, 9, "e")
                ' The provider cell puts field 4 before field 3, joined with "-".
                x_texto = Rst_query.Fields(4).Value & "-" & Rst_query.Fields(3).Value
                w_num_aux = w_num_aux & f_tam(x_texto, 35, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Placa de Veiculo" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 35, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 15, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 9, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Prestador de Serviço" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 35, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 25, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Prestador de Serviço Interno" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 35, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 25, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Prestador de Serviçoacesso" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 35, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 15, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 11, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Prestador de Serviçorg" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 35, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 11, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "folga" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "folgas_por_periodo" Then
                w_num_aux = ""
                ' The parm1/parm2 blocks mirror the header branches one to one. With both
                ' parameters filled, both blocks run and the row holds ten cells, like the header.
                If parm1 <> "" Then
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 20, "e")
                    ' The first space-separated piece keeps only the date part of a "date time"
                    ' text, so a value ending in "00:00" shows without its time.
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(3).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(4).Value, 9, "c")
                End If
                If parm2 <> "" Then
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 20, "e")    'grupo
                    w_num_aux = w_num_aux & f_tam(" ", 11, "e")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(1).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 9, "c")
                End If
                If parm1 = "" And parm2 = "" Then
                    ' With no parameters, a non-empty field 0 marks a group row, with a blank
                    ' 11-wide filler. An empty field 0 marks an employee row: an empty 11-wide
                    ' cell, then the name from field 1.
                    If Len(Rst_query.Fields(0).Value) > 0 Then
                        w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 20, "e")
                        w_num_aux = w_num_aux & f_tam(" ", 11, "e")
                    Else
                        w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                        w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 20, "e")
                    End If
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(3).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(4).Value, 9, "c")
                End If
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "folgas_diarias" Then
                w_num_aux = ""
                If parm1 <> "" Then
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 20, "e")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 9, "c")
                End If
                If parm2 <> "" Then
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 20, "e")
                    w_num_aux = w_num_aux & f_tam(" ", 11, "e")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(1).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 9, "c")
                End If
                If parm1 = "" And parm2 = "" Then
                    ' Same group-or-employee test as "folgas_por_periodo". In this kind field 3
                    ' holds the folga type, with no end date in between.
                    If Len(Rst_query.Fields(0).Value) > 0 Then

                        w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 20, "e")
                        w_num_aux = w_num_aux & f_tam(" ", 11, "e")
                    Else
                        w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                        w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 20, "e")
                    End If
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 9, "c")
                End If
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "funcionario" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 35, "e")
                ' Here the RG is field 4, the cost centre field 2 and the telephone field 3. Each
                ' is passed through f_Null because they may be empty.
                w_num_aux = w_num_aux & f_tam(f_Null(Rst_query.Fields(4).Value), 10, "e")
                If chk_fun.Checked = True Then
                    w_num_aux = w_num_aux & f_tam(f_Null(Rst_query.Fields(2).Value), 15, "e")
                End If
                If g_acesso = "acesso" Then
                    w_num_aux = w_num_aux & f_tam(f_Null(Rst_query.Fields(3).Value), 10, "e")
                End If
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "funcionarioTODOS" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 35, "e")
                ' The RG is field 3 and the telephone (interface2) field 2 of this kind's select.
                w_num_aux = w_num_aux & f_tam(f_Null(Rst_query.Fields(3).Value), 10, "e")
                If chk_fun.Checked = True Then
                    w_num_aux = w_num_aux & f_tam(f_Null(Rst_query.Fields(2).Value), 15, "e")
                End If

                If g_acesso = "acesso" Then
                    w_num_aux = w_num_aux & f_tam(f_Null(Rst_query.Fields(2).Value), 10, "e")
                End If
                List1.Items.Add(w_num_aux)

            ElseIf x_cod_proc = "funcionarioacesso" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 27, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 20, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "funcionariorg" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 18, "e")
                ' Field order 0, 2, 1 puts the document first, then the code, then the name, as
                ' the header expects.
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 27, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "horario_dia" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Fg_rec_strg(Rst_query.Fields(0).Value, "dd/MM/yy HH:mm"), 6, "c")
                w_num_aux = w_num_aux & f_tam(Fg_rec_strg(Rst_query.Fields(1).Value, "dd/MM/yy HH:mm"), 6, "c")
                ' The stored sequence value is shown plus one, so a stored 0 appears as 1. Option
                ' Strict Off lets a text field take part in the addition.
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value + 1, 3, "c")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 15, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(4).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(5).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(6).Value, 15, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(7).Value, 6, "c")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(8).Value, 6, "c")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "id_relogio" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 6, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 6, "e")
                ' Both value columns go through Fedit_nro with the "###.###" mask only when
                ' non-empty, so a missing value stays a blank cell.
                x_texto = f_Null(Rst_query.Fields(4).Value)
                If x_texto <> "" Then
                    x_texto = Fedit_nro(x_texto, "###.###")
                End If
                w_num_aux = w_num_aux & f_tam(x_texto, 6, "e")
                x_texto = f_Null(Rst_query.Fields(5).Value)
                If x_texto <> "" Then
                    x_texto = Fedit_nro(x_texto, "###.###")
                End If
                w_num_aux = w_num_aux & f_tam(x_texto, 6, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "id_relogio1" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "c")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 16, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 10, "c")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "inibir banco de horas" Then

                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 20, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 9, "c")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 9, "c")
                ' Field 4 is read as a string of flag characters, one per column: Extra, Atraso,
                ' Falta, DSR. Example: "1010" gives sim, nao, sim, nao. A shorter string yields
                ' "nao" for the missing positions.
                If Mid(CStr(Rst_query.Fields(4).Value), 1, 1) = "1" Then
                    w_num_aux = w_num_aux & "   sim  "
                Else
                    w_num_aux = w_num_aux & "  nao  "
                End If

                If Mid(CStr(Rst_query.Fields(4).Value), 2, 1) = "1" Then
                    w_num_aux = w_num_aux & "    sim   "
                Else
                    w_num_aux = w_num_aux & "   nao   "
                End If
                If Mid(CStr(Rst_query.Fields(4).Value), 3, 1) = "1" Then
                    w_num_aux = w_num_aux & "    sim   "
                Else
                    w_num_aux = w_num_aux & "   nao   "
                End If
                If Mid(CStr(Rst_query.Fields(4).Value), 4, 1) = "1" Then
                    w_num_aux = w_num_aux & "    sim   "
                Else
                    w_num_aux = w_num_aux & "   nao   "
                End If


                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "inibir_marcacoes_periodo" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 20, "e")
                ' Field 2 holds date and time separated by a space. Piece 1 fills the date cell
                ' and piece 2 the "H.Inicial" cell.
                w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 1, " "), 9, "c")
                w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 2, " "), 6, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(4).Value, 9, "c")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "justificativa" Or x_cod_proc = "justificativa coletiva" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 18, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 13, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 16, "e")
                ' Both dates are formatted "dd/MM/yy" and joined by four spaces into the single
                ' cell that sits under the combined header title.
                w_num_aux = w_num_aux & f_tam(Fg_rec_strg(Rst_query.Fields(3).Value, "dd/MM/yy") & "    " + Fg_rec_strg(Rst_query.Fields(4).Value, "dd/MM/yy"), 1, "c")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Observacao_por_periodo" Then
                w_num_aux = ""
                If parm1 <> "" Then
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 20, "e")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(3).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(4).Value, 9, "c")
                End If
                If parm2 <> "" Then
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 20, "e")    'grupo
                    w_num_aux = w_num_aux & f_tam(" ", 11, "e")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(1).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 9, "c")
                End If
                If parm1 = "" And parm2 = "" Then
                    If Len(Rst_query.Fields(0).Value) > 0 Then
                        w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 20, "e")
                        w_num_aux = w_num_aux & f_tam(" ", 11, "e")
                    Else
                        w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                        w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 20, "e")
                    End If
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(3).Value, 1, " "), 9, "c")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(4).Value, 9, "c")
                End If
                List1.Items.Add(w_num_aux)

            ElseIf x_cod_proc = "Reserva" Then
                w_num_aux = ""
                ' The loop walks the '|' pieces of xx. It stops with a blank 20-wide cell when a
                ' piece is empty or equals field 5. It stops with the text before "-" when the
                ' text after "-" equals field 5. The search is capped at 1000 pieces.
                x_cont = 1
                Do While True
                    If piece(xx, x_cont, "|") = "" Or piece(xx, x_cont, "|") = Rst_query.Fields(5).Value Then
                        w_num_aux = f_tam("     ", 20, "e")
                        Exit Do
                    Else
                        x_texto = piece(xx, x_cont, "|")
                        If piece(x_texto, 2, "-") = Rst_query.Fields(5).Value Then
                            w_num_aux = f_tam(piece(x_texto, 1, "-"), 20, "e")
                            Exit Do
                        End If
                    End If
                    x_cont = x_cont + 1
                    If x_cont > 1000 Then Exit Do
                Loop
                ' xx is emptied after every row. Any later row therefore meets an empty first
                ' piece in the loop above and gets the blank first cell.
                xx = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 4, "e")
                w_num_aux = w_num_aux & f_tam(Fg_rec_strg(Rst_query.Fields(1).Value, "dd/MM/yy HH:mm"), 6, "c")
                w_num_aux = w_num_aux & f_tam(Fg_rec_strg(Rst_query.Fields(2).Value, "dd/MM/yy HH:mm"), 6, "c")
                ' The last cell is field 7, "-", field 6, "--", field 0. Example: "101", "ANA" and
                ' "7" give "101-ANA--7".
                x_texto = Rst_query.Fields(7).Value & "-" & Rst_query.Fields(6).Value & "--" & Rst_query.Fields(0).Value
                w_num_aux = w_num_aux & f_tam(x_texto, 30, "e")
                List1.Items.Add(w_num_aux)

            ElseIf x_cod_proc = "Reserva do Apartamento" Then
                w_num_aux = ""
                x_texto = ""
                x_cont = 1
                ' Unlike "Reserva", an empty piece just ends the search, and no match leaves
                ' x_texto empty. The part before "-" is used only when the part after it equals
                ' field 5.
                Do While True
                    If piece(xx, x_cont, "|") = "" Then
                        Exit Do
                    Else
                        If Rst_query.Fields(5).Value = piece(piece(xx, x_cont, "|"), 2, "-") Then
                            x_texto = piece(piece(xx, x_cont, "|"), 1, "-")
                            Exit Do
                        End If
                    End If
                    x_cont = x_cont + 1
                    If x_cont > 1000 Then Exit Do
                Loop
                xx = ""
                w_num_aux = w_num_aux & f_tam(x_texto, 20, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(3).Value, 4, "e")
                w_num_aux = w_num_aux & f_tam(Fg_rec_strg(Rst_query.Fields(1).Value, "dd/MM/yy HH:mm"), 6, "c")
                w_num_aux = w_num_aux & f_tam(Fg_rec_strg(Rst_query.Fields(2).Value, "dd/MM/yy HH:mm"), 6, "c")
                x_texto = Rst_query.Fields(7).Value & "-" & Rst_query.Fields(6).Value & "--" & Rst_query.Fields(0).Value
                w_num_aux = w_num_aux & f_tam(x_texto, 30, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Restaurante" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 20, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 20, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Serviço Externo" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 6, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 6, "e")
                w_num_aux = w_num_aux & f_tam(Fg_rec_strg(f_Null(Rst_query.Fields(2).Value), "dd/MM/yy HH:mm"), 6, "c")
                w_data_ini = f_Null(Rst_query.Fields(2).Value)
                ' A record of type "ii" starts a pair. The cursor moves to the next record, and
                ' only when that record has type "if" are the end time, durations and type cells
                ' added.
                If Rst_query.Fields(4).Value = "ii" Then
                    Rst_query.MoveNext()
                    If Rst_query.EOF = False Then
                        If Rst_query.Fields(4).Value = "if" Then
                            w_num_aux = w_num_aux & f_tam(Fg_rec_strg(f_Null(Rst_query.Fields(2).Value), "dd/MM/yy HH:mm"), 6, "c")
                            w_ent = f_Null(Rst_query.Fields(2).Value)
                            w_tipo_reg = CStr(Rst_query.Fields(5).Value)
                            x_ssql = "         select  tb_cartao_nhora1   ,"
                            x_ssql = x_ssql & "          tb_cartao_nhora2   ,"
                            x_ssql = x_ssql & "          tb_cartao_nhora3   ,"
                            x_ssql = x_ssql & "          tb_cartao_nhora4   ,"
                            x_ssql = x_ssql & "          tb_cartao_nhora5   ,"
                            x_ssql = x_ssql & "          tb_cartao_nhora6   ,"
                            x_ssql = x_ssql & "          tb_cartao_nhora7   ,"
                            x_ssql = x_ssql & "          tb_cartao_nhora8    "
                            x_ssql = x_ssql & "    from  tb_cartao    "
                            ' Val followed by CStr makes the code numeric text for the SQL.
                            ' Example: "00123" becomes "123", and non-numeric text becomes "0".
                            x_ssql = x_ssql & "   where  tb_funcionario_codigo = " & CStr(Val(Rst_query.Fields(0).Value))
                            x_ssql = x_ssql & "     and  tb_cartao_data     = " & f_dtgra(Rst_query.Fields(1).Value)
                            Rst_fun = fg_sql(x_ssql, "consulta funcionario")
                            w_num_c = ""
                            x_resp = ""
                            ' tb_cartao_nhora1 goes into w_num_c. x_resp takes the last filled
                            ' even column, checked in the order 8, 6, 4, 2. With 8 and 6 empty but
                            ' 4 filled, it takes column 4.
                            If Rst_fun.EOF = False Then
                                w_num_c = f_Null(Rst_fun.Fields("tb_cartao_nhora1").Value)
                                If f_Null(Rst_fun.Fields("tb_cartao_nhora8").Value) <> "" Then
                                    x_resp = f_Null(Rst_fun.Fields("tb_cartao_nhora8").Value)
                                ElseIf f_Null(Rst_fun.Fields("tb_cartao_nhora6").Value) <> "" Then
                                    x_resp = f_Null(Rst_fun.Fields("tb_cartao_nhora6").Value)
                                ElseIf f_Null(Rst_fun.Fields("tb_cartao_nhora4").Value) <> "" Then
                                    x_resp = f_Null(Rst_fun.Fields("tb_cartao_nhora4").Value)
                                ElseIf f_Null(Rst_fun.Fields("tb_cartao_nhora2").Value) <> "" Then
                                    x_resp = f_Null(Rst_fun.Fields("tb_cartao_nhora2").Value)
                                End If
                            End If
                            Rst_fun.Close()


                            ' The inside and "IS" minutes come from the first two '|' pieces of
                            ' x_texto, through Val, so missing or non-numeric pieces count as 0.
                            w_num_aux3 = CStr(Val(piece(x_texto, 1, "|")))
                            w_num_aux2 = CStr(Val(piece(x_texto, 2, "|")))
                            ' DateDiff with "n" counts whole minutes between the start of the pair
                            ' and the end of the pair. Example: 08:00 to 10:30 gives 150, which
                            ' f_qtd_hr formats for the cell.
                            w_qt_aux = DateDiff("n", w_data_ini, w_ent, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                            w_num_aux = w_num_aux & f_tam(f_qtd_hr(w_qt_aux), 4, "c")
                            ' Each pair's minutes are added to the three running totals. These
                            ' feed the totals row printed after the loop.
                            w_qt_car_fora = w_qt_car_fora + w_qt_aux
                            w_num_aux = w_num_aux & f_tam(f_qtd_hr(w_num_aux3), 4, "c")
                            w_qt_car_dentro = w_qt_car_dentro + w_num_aux3
                            w_num_aux = w_num_aux & f_tam(f_qtd_hr(w_num_aux2), 4, "c")
                            w_qt_car_IS = w_qt_car_IS + w_num_aux2
                            w_num_aux = w_num_aux & f_tam(Rst_query.Fields(5).Value, 4, "c")
                        End If
                    End If
                    ' If the inner MoveNext reached EOF, MoveLast steps back to the last record.
                    ' Calling ADO's MoveNext while EOF is already True raises an error, so this
                    ' lets the loop's own MoveNext land on EOF cleanly.
                    If Rst_query.EOF = True Then
                        Rst_query.MoveLast()
                    End If
                End If
                ' Every "Serviço Externo" record that is not a complete ii/if pair is still
                ' listed, with only its code, day and start cells.
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Tabela de Data" Then                  'tabela
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 20, "e")
                ' Field 2 packs four '|' pieces. An empty first piece shows "nao" and anything
                ' else "sim". Pieces 2 to 4 fill the next cells, sized 4, 4 and 15.
                w_num_aux2 = piece(Rst_query.Fields(2).Value, 1, "|")
                w_num_aux2 = IIf(w_num_aux2 = "", "nao", "sim")
                w_num_aux2 = f_tam(w_num_aux2, 4, "e")
                w_num_aux = w_num_aux & w_num_aux2
                w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 2, "|"), 4, "e")
                w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 3, "|"), 4, "e")
                w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(2).Value, 4, "|"), 15, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "Tabela de Feriados" Then             'tabela
                w_num_aux2 = ""
                ' When parm1 is filled, only records whose piece after "_feriado" in field 0
                ' equals parm1 are listed. The "*nao*" marker skips the rest. With parm1 empty,
                ' every record is listed.
                If parm1 <> "" Then
                    w_num_aux2 = piece(Rst_query.Fields(0).Value, 2, "_feriado")
                    If parm1 <> piece(Rst_query.Fields(0).Value, 2, "_feriado") Then
                        w_num_aux2 = "*nao*"
                    End If
                End If
                If w_num_aux2 <> "*nao*" Then
                    w_num_aux = ""
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(0).Value, 2, "_feriado"), 17, "e")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 17, "e")
                    w_num_aux2 = IIf(piece(Rst_query.Fields(3).Value, 1, "|") = "1", "Sim", "Nao")
                    w_num_aux = w_num_aux & f_tam(w_num_aux2, 2, "c")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(3).Value, 2, "|"), 5, "e")
                    List1.Items.Add(w_num_aux)
                End If
            ElseIf x_cod_proc = "Tabela de Sirene" Then             'tabela
                w_num_aux2 = ""
                If parm1 <> "" Then
                    ' Same filter as the holiday table, using the piece after "_sirene". Field 3
                    ' supplies five '|' pieces: a Sim/Nao flag and four more cells.
                    w_num_aux2 = piece(Rst_query.Fields(0).Value, 2, "_sirene")
                    If parm1 <> piece(Rst_query.Fields(0).Value, 2, "_sirene") Then
                        w_num_aux2 = "*nao*"
                    End If
                End If
                If w_num_aux2 <> "*nao*" Then
                    w_num_aux = ""
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(0).Value, 2, "_sirene"), 17, "e")
                    w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 17, "e")
                    w_num_aux2 = IIf(piece(Rst_query.Fields(3).Value, 1, "|") = "1", "Sim", "Nao")
                    w_num_aux = w_num_aux & f_tam(w_num_aux2, 2, "c")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(3).Value, 2, "|"), 5, "e")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(3).Value, 3, "|"), 11, "e")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(3).Value, 4, "|"), 12, "e")
                    w_num_aux = w_num_aux & f_tam(piece(Rst_query.Fields(3).Value, 5, "|"), 1, "e")
                    List1.Items.Add(w_num_aux)
                End If
            ElseIf x_cod_proc = "visitante" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 35, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 15, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "visitanteacesso" Then
                w_num_aux = ""
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 35, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 11, "e")
                List1.Items.Add(w_num_aux)
            ElseIf x_cod_proc = "visitanterg" Then
                w_num_aux = ""
                ' Field order 0, 2, 1 shows the document, then the code, then the name, as in the
                ' other "rg" kinds.
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(2).Value, 11, "e")
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(1).Value, 35, "e")
                List1.Items.Add(w_num_aux)
            Else                  'tabela
                w_num_aux = ""
                ' The fallback row shows only field 0, even though its header has a second
                ' "Descrição" title.
                w_num_aux = w_num_aux & f_tam(Rst_query.Fields(0).Value, 10, "e")
                List1.Items.Add(w_num_aux)
            End If
            ' This is the only cursor step for most kinds. "Serviço Externo" pairs advance one
            ' extra record inside their branch.
            Rst_query.MoveNext()
        Loop
        ' The totals row goes below the data. The dash line is indented by 130 spaces. The total
        ' line starts with 118 spaces plus "Total: " (7 characters), so the first total cell
        ' begins after 125 characters.
        If x_cod_proc = "Serviço Externo" Then
            w_num_aux = Space(130) & "------        ------        ------"
            List1.Items.Add(w_num_aux)
            w_num_aux = Space(118) & "Total: " & f_tam(f_qtd_hr(w_qt_car_fora), 4, "c")

            w_num_aux = w_num_aux & f_tam(f_qtd_hr(w_qt_car_dentro), 4, "c")

            w_num_aux = w_num_aux & f_tam(f_qtd_hr(w_qt_car_IS), 4, "c")
            List1.Items.Add(w_num_aux)
        End If
        List1.TabIndex = 0
        ' Index 0 is the header and index 1 the separator, so index 2 is the first data row. With
        ' no data rows, nothing is selected.
        If List1.Items.Count > 2 Then
            ' w_inicio holds "sim" only while SelectedIndex is set and is cleared right after. Any
            ' code that runs on that selection change can read the flag during the assignment.
            w_inicio = "sim"
            List1.SelectedIndex = 2
            w_inicio = ""
        End If
        ' The form takes the width chosen by the kind. The list is 26.67 narrower. Example: 600
        ' gives a list width of 573.33.
        Width = w_me_Width
        List1.Width = Width - 26.666666666666668
        If piece(w_tipo, 1, "|") = "cracha" Then
            Height = 447
        End If
        ' The final height is set from the bottom of cmd_pesquisar plus 60, so it replaces any
        ' height set just above.
        Height = cmd_pesquisar.Top + cmd_pesquisar.Height + 60

        chk_gerar_arquivo.Visible = False
        chk_gerar_arquivo.Visible = True
        ' ADO returns -1 for RecordCount when the cursor cannot count rows. In that case, and for
        ' an empty result, the count label stays hidden.
        If Rst_query.RecordCount > 0 Then
            lab_selecionados.Visible = True
            ' The count shows all records in the result, including those past the row cap or
            ' skipped by the holiday and sirene filters.
            lab_selecionados.Text = "Qtd. Linhas selecionadas: " & CStr(Rst_query.RecordCount)
            ' The label is aligned to the right edge of the list with a 10 gap. Example:
            ' List1.Left 10, List1.Width 573.33 and a label 150 wide give Left 423.33.
            lab_selecionados.Left = List1.Left + List1.Width - (lab_selecionados.Width + 10)

        End If
        ' Rst_query closes only after RecordCount has been read, since the count comes from the
        ' open recordset.
        Rst_query.Close()

        ' fim_proc(Me, "") closes the work begun by ini_proc(Me). Every path that passes ini_proc
        ' reaches this line.
        fim_proc(Me, "")
    End Sub
End Class
