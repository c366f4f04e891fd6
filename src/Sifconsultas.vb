Imports ADODB

Partial Public Class SIFConsulta
    Inherits Form
#Region "Fcon sql"
    ''' <summary>
    ''' Builds and returns the SELECT text for the lookup chosen by p_tipo. Each kind of lookup is a
    ''' separate If block that tests par_tipo for an exact string, and no block uses ElseIf. So at
    ''' most one block fills r_sql, and an unrecognised p_tipo returns an empty string. Apart from
    ''' its parameters, the function reads the search box, the option buttons and the shared fields
    ''' parm1, parm2, parm3 and parm_passado. Several blocks assign parm1 and parm2, and code that
    ''' runs after the return sees those new values. The declaration gives no types, so the
    ''' parameters and the result are Object.
    ''' </summary>
    Private Function fcon_ssql(ByVal p_tipo, ByVal p_per1, ByVal p_per2)

        Dim i As Integer
        Dim r_sql As String
        Dim vsql As String
        Dim vcpdth As String
        Dim rs As ADODB.Recordset
        Dim vfunc As String
        Dim mes As String
        Dim fim As String

        ' p_tipo picks the block. p_per1 and p_per2 are only the default pieces placed before and
        ' after the search text in every LIKE pattern, and the wildcard option buttons below may
        ' replace them. The names par_tipo, val_par1 and val_par2 are local copies, so reassigning
        ' them does not touch the caller's arguments.
        Dim par_tipo As String = p_tipo
        Dim val_par1 As String = p_per1
        Dim val_par2 As String = p_per2
        Dim tab2 As String, where2 As String, saida As String
        ' Doubling each single quote keeps an apostrophe typed in the search box inside the quoted
        ' LIKE literal. For example, O'Neil becomes O''Neil, which the database reads back as the
        ' single name O'Neil. Every branch that filters on the search box uses this escaped copy.
        Dim v_pesquisa As String = Replace(txt_pesquisa.Text, "'", "''")
        ' All working strings start empty. So when no block below matches p_tipo, the function
        ' returns "" rather than Nothing, and callers can test the result against an empty string.
        r_sql = ""
        vcpdth = ""
        tab2 = ""
        where2 = ""
        saida = ""
        vfunc = ""
        '============================
        If p_tipo = "inibir banco de horas" Then
            If parm1 <> "" Then
                vcpdth = "para um Funcionário"
            End If
            ' For "inibir banco de horas" the caption suffix depends on which shared parameter is
            ' filled. The parm2 test comes after the parm1 test, so parm2 wins when both are set.
            ' The SQL block for this kind further down follows the same order, so the caption and
            ' the query agree.
            If parm2 <> "" Then
                vcpdth = "para um Grupo de Centro de Custo"
            End If
            ' The third suffix covers the case where both parm1 and parm2 are empty. The query
            ' block for this case is the UNION of employee rows and cost-centre-group rows,
            ' ordered by start date.
            If parm1 = "" And parm2 = "" Then
                vcpdth = "por ordem de data p/Grupo de C.Custo e Funcionário"
            End If
            ' The caption is rebuilt on every call. Only the kind name is upper-cased; the suffix
            ' in vcpdth keeps its own casing.
            Me.Text = " SISFOR - SELECIONAR - " & UCase(p_tipo) & " " & vcpdth
        ElseIf p_tipo = "Serviço Externo" Then
            ' The caption shows parm2 as the start date. The "Serviço Externo" query block uses
            ' the same parm2 as the lower date bound and derives its upper bound from it.
            Me.Text = " SISFOR - SELECIONAR - " & UCase(p_tipo) & " (Data de Inicio: " & parm2 & ")"
        Else
            Me.Text = " SISFOR - SELECIONAR - " & UCase(p_tipo)
        End If


        ' This sets the wildcard mode for all LIKE patterns below. opt_com0 forces a trailing "%"
        ' after the search text and keeps p_per1 in front. For example, with an empty p_per1 and
        ' the search text SIL, the pattern is 'SIL%', a starts-with match. When neither option is
        ' checked, the pattern uses p_per1 and p_per2 exactly as passed.
        If opt_com0.Checked = True Then
            val_par2 = "%"
        End If
        ' opt_com1 puts "%" on both sides, so the search text SIL becomes '%SIL%' and matches it
        ' anywhere in the column. This test runs after the opt_com0 test, so if both are checked,
        ' opt_com1 decides.
        If opt_com1.Checked = True Then
            val_par1 = "%"
            val_par2 = "%"
        End If

        '=======================

        If (par_tipo = "Afastamento") Then   'tabela de Afastamento
            ' This block lists the type '3' rows in tb12 for one employee (parm_passado) of
            ' company g_empresa, newest start date first. Both values are concatenated without
            ' quotes, so they must be numeric text for the statement to parse.
            r_sql = "         select  tb12.tb_funcionario_codigo , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "          tb_funcionario_nome   , " '1
            r_sql = r_sql + "          tb12_data_inicio      , " '2
            r_sql = r_sql + "          tb12_data_fim         , " '3
            r_sql = r_sql + "          tb12_sequencia          " '4
            r_sql = r_sql + "    from  tb12_dados_func tb12 , "
            r_sql = r_sql + "          tb_funcionario  tb51 "

            r_sql = r_sql + "   where  tb12.tb_funcionario_codigo  = tb51.tb_funcionario_codigo"
            r_sql = r_sql + "     and  tb12.tb_empresa_codigo      = " & g_empresa
            r_sql = r_sql + "     and  tb12.tb_funcionario_codigo  = " & parm_passado
            r_sql = r_sql + "     and  tb12_tipo              = '3' "
            r_sql = r_sql + " order by  tb12_data_inicio desc ,tb12.tb_funcionario_codigo "
        End If
        '================================================================
        If (par_tipo = "apartamento") Then   'tabela de Apartamento
            ' The "1 = 1" condition lets the optional name filter always begin with "and", whether
            ' or not anything is typed in the search box. The result is ordered by apartment code.
            r_sql = "          select  tb09_codigo       , "
            r_sql = r_sql + "           tb09_nome         , "
            r_sql = r_sql + "           tb09_ramal        , "
            r_sql = r_sql + "           tb09_simplificado , "
            r_sql = r_sql + "           tb09_ativo          "
            r_sql = r_sql + "     from  tb09_apartamento    "
            r_sql = r_sql + "    where  1 = 1    "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "    and  tb09_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If

            r_sql = r_sql + " order by  tb09_codigo "
        End If
        '=====================================
        If (par_tipo = "Autorizações") Then    'tabelas de autorizacao
            ' This block joins authorisations to the employee table to get the employee's name,
            ' newest registration first. parm1 matches the apartment name as a quoted literal.
            ' parm2 goes through Val, which reads only the leading digits: "12abc" gives 12 and a
            ' non-numeric value gives 0.
            r_sql = "         select  tb10.tb09_nome               , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "          tb10.tb10_status             , " '1
            r_sql = r_sql + "          tb10.tb10_dthr_cadastramento , " '2
            r_sql = r_sql + "          tb10.tb10_dthr_inicio_aut    , " '3
            r_sql = r_sql + "          tb10.tb10_dthr_fim_aut       , " '4
            r_sql = r_sql + "          tb10.tb_funcionario_codigo   , " '5
            r_sql = r_sql + "          b.tb_funcionario_nome         " '6
            r_sql = r_sql + "    from  tb10_autorizacao  tb10   , "
            r_sql = r_sql + "          tb_funcionario    b        "
            r_sql = r_sql + "   where  b.tb_funcionario_codigo = tb10.tb_funcionario_codigo "
            If parm1 <> "" Then
                r_sql = r_sql + "     and  tb10.tb09_nome   = '" & parm1 & "'"
            End If
            If parm2 <> "" Then
                r_sql = r_sql + "     and  tb10.tb_funcionario_codigo   = " & Val(parm2)
            End If
            r_sql = r_sql + " order by tb10.tb10_dthr_cadastramento desc "
        End If

        '=====================================
        If (par_tipo = "coletor") Then    'tabela de coletores de acesso
            ' This block lists the clocks of company g_empresa whose captardados flag is '1'. The
            ' "id_relogio1" lookup further down reads the same table without that flag, so it can
            ' return more rows.
            r_sql = "         select  tb_confrelogio_codigo   , " '1
            r_sql = r_sql + "          tb_confrelogio_nome     , " '2
            r_sql = r_sql + "          tb_confrelogio_tipo_controle , " '3
            r_sql = r_sql + "          tb_confrelogio_nro_relogio   , " '4
            r_sql = r_sql + "          tb_confrelogio_config          " '5
            r_sql = r_sql + "    from  tb_confrelogio "
            r_sql = r_sql + "   where  tb_empresa_codigo=" & g_empresa
            r_sql = r_sql + "     and  tb_confrelogio_captardados = '1' " 'coletores relógios
            'usado na acao de liberar marcacoes
            r_sql = r_sql + " order by tb_confrelogio_codigo "
        End If
        '===================
        If (par_tipo = "empresa") Then 'tabela de empresa
            ' The ordering is by code rather than name. The search box filter applies to the name,
            ' and the code below 9000 limits which companies are offered.
            r_sql = " select distinct tb_empresa_codigo," 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "           tb_empresa_nome"
            r_sql = r_sql + "     from  tb_empresa "
            r_sql = r_sql + "    where  tb_empresa_ativo  = '1'"
            r_sql = r_sql + "      and  tb_empresa_codigo < 9000 " 'ref. empresa as quais se pode associar ouvintes
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "    and  tb_empresa_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If
            'ordenacao uma vez que 'tb_empresa_nome' pode estar vazio
            r_sql = r_sql + " order by  tb_empresa_codigo"
        End If
        '============================================
        If (par_tipo = "empresa_condominio") Then 'tabela de condominios
            ' This block builds exactly the same statement as the "empresa" lookup. It only
            ' differs by being reached through a different p_tipo value.
            r_sql = " select distinct tb_empresa_codigo," 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "           tb_empresa_nome "
            r_sql = r_sql + "     from  tb_empresa "
            r_sql = r_sql + "    where  tb_empresa_ativo = '1'"
            r_sql = r_sql + "      and  tb_empresa_codigo < 9000 "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "    and  tb_empresa_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If
            r_sql = r_sql + " order by  tb_empresa_codigo"

        End If

        '=======================
        If (par_tipo = "cartao-funcionario") Then 'tabela de cartao-funcionario quais funcionarios podem pegar que cartao
            ' This block starts from w_consulta_func_do_cartao, a statement prepared elsewhere.
            ' The search filter is appended with "and", so that statement must already end inside
            ' a WHERE clause. The sort option picks the order by code, by name or by
            ' a.tb_centrocusto_codigo; if none is checked, no ORDER BY is added.
            r_sql = w_consulta_func_do_cartao
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "    and  tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"

            End If
            If opt_func0.Checked = True Then
                r_sql = r_sql + " order by  tb_funcionario_codigo"
            ElseIf opt_func1.Checked = True Then
                r_sql = r_sql + " order by  tb_funcionario_nome "
            ElseIf chk_fun.Checked = True Then
                r_sql = r_sql + " order by  a.tb_centrocusto_codigo "
            End If
        End If
        '=======================
        If (par_tipo = "Grupo C.Custo") Then 'tabela de grupo de centro de custo
            ' This block lists the cost-centre groups linked to the logged-in user g_usuario. The
            ' constant blank second column gives the same two-column shape as the "horario" and
            ' "parametro" lookups.
            r_sql = "         select  tb_ccustog_nome, ' '  " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "    from  tb_usuarioccusto  "
            r_sql = r_sql + "   where  tb_usuario_usuario = '" & g_usuario & "'"
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "   and   tb_ccustog_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If
            r_sql = r_sql + " order by  tb_ccustog_nome"
        End If
        '========================================================
        If (par_tipo = "Grupo Coletores de Acesso") Then 'tabela de  Grupo Coletores de Acesso
            ' This block reads parameter rows stored under the fixed group name '_grupo_coletor'
            ' with tb_parametro_tipo 0. It ignores the search box and the wildcard options, and
            ' sorts by parameter name.
            r_sql = "         select  tb_parametro_nome  , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "          tb_parametro_seq   , " '1
            r_sql = r_sql + "          tb_parametro_opcao   " '2
            r_sql = r_sql + "    from  tb_parametro         "
            r_sql = r_sql + "   where  tb_ccustog_nome    = '_grupo_coletor'"
            r_sql = r_sql + "     and  tb_parametro_tipo  = 0  "
            r_sql = r_sql + " order by tb_parametro_nome        "
        End If
        '=======================
        If (par_tipo = "cracha") Then 'tabela de cracha 1hora 2veiculo 3cobrador 4motorista
            '=== se vier a partir do botao de cadastro/ coletivo - selecao de funcionario
            If (par_tipo = "cracha") And opt_cracha0.Checked = False Then
                ' These three nested tests mean the default badge query is built only when none of
                ' opt_cracha0, opt_cracha1 or opt_cracha2 is checked. Each checked option then has
                ' its own block below that rebuilds r_sql from scratch. If more than one were
                ' checked, the last such block, opt_cracha2, would win.
                If (par_tipo = "cracha") And opt_cracha1.Checked = False Then
                    If (par_tipo = "cracha") And opt_cracha2.Checked = False Then
                        r_sql = "         select  a.tb_cracha_codigo         ," 'corrigi para agilizar na hora da gravacao 15/05/2014
                        r_sql = r_sql + "          a.tb_cracha_dt_inicio      ," '1
                        r_sql = r_sql + "          a.tb_cracha_dt_fim         ," '2
                        r_sql = r_sql + "          b.tb_funcionario_codigo    ," '3
                        r_sql = r_sql + "          b.tb_funcionario_nome      ," '4
                        r_sql = r_sql + "          a.tb_cracha_visitante       " '5
                        r_sql = r_sql + "    from  tb_cracha  a               ,"
                        r_sql = r_sql + "          tb_funcionario  b           "
                        ' The OR lets a badge match either the employee it is assigned to or the
                        ' employee code stored in tb_cracha_visitante. So the default list shows
                        ' each badge once for each matching person row. The other three badge
                        ' variants use only the direct employee link.
                        r_sql = r_sql + "   where  (a.tb_funcionario_codigo = b.tb_funcionario_codigo "
                        r_sql = r_sql + "           or   a.tb_cracha_visitante = b.tb_funcionario_codigo  )"
                        If txt_tb_funcionario_codigo.Text <> "" Then
                            ' Val turns the typed employee code into a number before
                            ' concatenation. Typed text such as "15x" becomes 15, and a
                            ' non-numeric entry becomes 0, which then filters on code 0.
                            r_sql = r_sql + "     and   b.tb_funcionario_codigo = " & Val(txt_tb_funcionario_codigo.Text)
                        End If
                        ' Val reads the leading digits of parm3. A value of 9000 or above, such as
                        ' "9999", takes the Else branch and filters on that company alone. A
                        ' smaller value, or text starting with "(" (Val gives 0), uses
                        ' Fg_grupo_empresa(). That result follows "in", so it must be a
                        ' parenthesised list.
                        If Val(parm3) < 9000 Then
                            r_sql = r_sql + "   and  a.tb_empresa_codigo in " & Fg_grupo_empresa()
                            ' The result of filtro_para_banco is placed inside "in ( )", so it is
                            ' used as a comma list of employee codes. An empty result adds no
                            ' filter. Here it is computed in every case but applied only when
                            ' g_tipo_acesso is not "condominio".
                            vfunc = filtro_para_banco("1", "", "", txt_tb_funcionario_codigo.Text, "")
                            If vfunc <> "" Then
                                If g_tipo_acesso <> "condominio" Then
                                    r_sql = r_sql + "     and  b.tb_funcionario_codigo in (" & vfunc & ")"
                                End If
                            End If
                        Else
                            ' IIf chooses "in" only if parm3 contains "(". For example, parm3
                            ' "9999" produces "a.tb_empresa_codigo =9999", and the missing space
                            ' after "=" is still valid SQL.
                            r_sql = r_sql + "   and  a.tb_empresa_codigo " & IIf(InStr(1, parm3, "(") > 0, "in", "=") & parm3
                        End If
                        If parm1 <> "" Then
                            ' parm1 is compared unquoted, as a numeric badge code. The search box,
                            ' by contrast, is matched with LIKE against the same column as text.
                            r_sql = r_sql + "     and  a.tb_cracha_codigo  = " & parm1
                        End If
                        If txt_pesquisa.Text <> "" Then
                            r_sql = r_sql + "    and  tb_cracha_codigo like '" & val_par1 & v_pesquisa & val_par2 & "'"
                        End If
                        ' Within each badge code, the newest start date comes first. The later
                        ' columns only break ties between rows that share a code and a start date.
                        r_sql = r_sql + " order by a.tb_cracha_codigo      ,"
                        r_sql = r_sql + "          a.tb_cracha_dt_inicio desc  ,"
                        r_sql = r_sql + "          a.tb_cracha_dt_fim      ,"
                        r_sql = r_sql + "          b.tb_funcionario_codigo ,"
                        r_sql = r_sql + "          b.tb_funcionario_nome    "
                    End If  'opt_cracha2 = false
                End If 'opt_cracha1 = false
            End If  'opt_cracha0 = false
            ' This variant keeps only direct employee links, with no visitor OR. It drops rows
            ' whose end date equals the fixed end date passed to f_dthgra. Its subquery keeps, for
            ' each badge code, only the row or rows with the latest start date. So a badge
            ' normally appears once, at its latest assignment.
            If (par_tipo = "cracha") And opt_cracha0.Checked = True Then
                'nao pode vir crachas de visitantes  desta forma
                r_sql = "         select  a.tb_cracha_codigo         ," ' coletivo
                r_sql = r_sql + "          a.tb_cracha_dt_inicio      ," '1
                r_sql = r_sql + "          a.tb_cracha_dt_fim         ," '2
                r_sql = r_sql + "          b.tb_funcionario_codigo    ," '3
                r_sql = r_sql + "          b.tb_funcionario_nome      ," '4
                r_sql = r_sql + "          a.tb_cracha_visitante       " '5
                r_sql = r_sql + "    from  tb_cracha  a               ,"
                r_sql = r_sql + "          tb_funcionario  b           "
                r_sql = r_sql + "   where  a.tb_funcionario_codigo = b.tb_funcionario_codigo "
                If txt_tb_funcionario_codigo.Text <> "" Then
                    r_sql = r_sql + "     and   b.tb_funcionario_codigo = " & Val(txt_tb_funcionario_codigo.Text)
                End If
                If Val(parm3) < 9000 Then
                    ' This block mirrors the default variant's company filter. Here, though,
                    ' filtro_para_banco is not even called when g_tipo_acesso is "condominio", so
                    ' no employee-code list is added in that mode.
                    r_sql = r_sql + "   and  a.tb_empresa_codigo in " & Fg_grupo_empresa()
                    If g_tipo_acesso <> "condominio" Then
                        vfunc = filtro_para_banco("1", "", "", txt_tb_funcionario_codigo.Text, "")
                        If vfunc <> "" Then
                            r_sql = r_sql + "     and  b.tb_funcionario_codigo in (" & vfunc & ")"
                        End If
                    End If
                Else
                    r_sql = r_sql + "   and  a.tb_empresa_codigo " & IIf(InStr(1, parm3, "(") > 0, "in", "=") & parm3
                End If
                If parm1 <> "" Then
                    r_sql = r_sql + "     and  a.tb_cracha_codigo  = " & parm1
                End If
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb_cracha_codigo like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                ' The "<>" test here and the "=" test in the opt_cracha1 block split the
                ' latest-assignment rows into two disjoint sets by that fixed end date. The same
                ' literal must stay identical in both places for the split to hold.
                r_sql = r_sql + "     and  a.tb_cracha_dt_fim <> " & f_dthgra("01/01/2029 23:59:00") & " "
                ' This is a correlated subquery: for each outer row, it finds the maximum start
                ' date among all tb_cracha rows with the same code. The outer row is kept only if
                ' its own start date is that maximum. The subquery does not filter on company or
                ' employee.
                r_sql = r_sql + "     and a.tb_cracha_dt_inicio = ( select  max(x.tb_cracha_dt_inicio) "
                r_sql = r_sql + "                                     from  tb_cracha x"
                r_sql = r_sql + "                                    where  a.tb_cracha_codigo = x.tb_cracha_codigo"
                r_sql = r_sql + "                  ) "
                r_sql = r_sql + " order by a.tb_cracha_codigo      ,"
                r_sql = r_sql + "          a.tb_cracha_dt_inicio   ,"
                r_sql = r_sql + "          a.tb_cracha_dt_fim      ,"
                r_sql = r_sql + "          b.tb_funcionario_codigo ,"
                r_sql = r_sql + "          b.tb_funcionario_nome    "
            End If 'opt_cracha0 = true

            ' The opt_cracha1 variant has the same shape as opt_cracha0. The difference is that it
            ' keeps only latest assignments whose end date equals the fixed end date. Results are
            ' sorted with the start date ascending.
            If (par_tipo = "cracha") And opt_cracha1.Checked = True Then
                r_sql = "         select  a.tb_cracha_codigo         ," 'coletivo2
                r_sql = r_sql + "          a.tb_cracha_dt_inicio      ," '1
                r_sql = r_sql + "          a.tb_cracha_dt_fim         ," '2
                r_sql = r_sql + "          b.tb_funcionario_codigo    ," '3
                r_sql = r_sql + "          b.tb_funcionario_nome      ," '4
                r_sql = r_sql + "          a.tb_cracha_visitante       " '5
                r_sql = r_sql + "    from  tb_cracha  a               ,"
                r_sql = r_sql + "          tb_funcionario  b           "
                r_sql = r_sql + "   where  a.tb_funcionario_codigo = b.tb_funcionario_codigo "
                If txt_tb_funcionario_codigo.Text <> "" Then
                    r_sql = r_sql + "     and   b.tb_funcionario_codigo = " & Val(txt_tb_funcionario_codigo.Text)
                End If
                ' vfunc is computed here and then computed again inside the company branch with
                ' the same arguments. Only the inner result is used, and only when the code is
                ' below 9000 and g_tipo_acesso is not "condominio".
                vfunc = filtro_para_banco("1", "", "", txt_tb_funcionario_codigo.Text, "")
                If Val(parm3) < 9000 Then
                    r_sql = r_sql + "   and  a.tb_empresa_codigo in " & Fg_grupo_empresa()
                    vfunc = filtro_para_banco("1", "", "", txt_tb_funcionario_codigo.Text, "")
                    If vfunc <> "" Then
                        If g_tipo_acesso <> "condominio" Then
                            r_sql = r_sql + "     and  b.tb_funcionario_codigo in (" & vfunc & ")"
                        End If
                    End If

                Else
                    r_sql = r_sql + "   and  a.tb_empresa_codigo " & IIf(InStr(1, parm3, "(") > 0, "in", "=") & parm3

                End If
                If parm1 <> "" Then
                    r_sql = r_sql + "     and  a.tb_cracha_codigo  = " & parm1
                End If
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb_cracha_codigo like '" & val_par1 & v_pesquisa & val_par2 & "'"

                End If
                ' This is the counterpart of the "<>" test in the opt_cracha0 block. Together, the
                ' two variants cover every latest-assignment row except those whose end date is
                ' NULL.
                r_sql = r_sql + "     and  a.tb_cracha_dt_fim = " & f_dthgra("01/01/2029 23:59:00")
                r_sql = r_sql + "     and a.tb_cracha_dt_inicio = ( select  max(x.tb_cracha_dt_inicio) "
                r_sql = r_sql + "                                     from  tb_cracha x"
                r_sql = r_sql + "                                    where  a.tb_cracha_codigo = x.tb_cracha_codigo"
                r_sql = r_sql + "                  ) "
                r_sql = r_sql + " order by a.tb_cracha_codigo         ,"
                r_sql = r_sql + "          a.tb_cracha_dt_inicio      ,"
                r_sql = r_sql + "          a.tb_cracha_dt_fim         ,"
                r_sql = r_sql + "          b.tb_funcionario_codigo    ,"
                r_sql = r_sql + "          b.tb_funcionario_nome       "
            End If 'opt_cracha1 = true

            ' The opt_cracha2 variant keeps the full history, with no latest-row subquery. It can
            ' be limited by a lower start-date bound taken from txt_dt_inicio. Badge codes are
            ' listed in descending order, and within a code the start date is ascending.
            If (par_tipo = "cracha") And opt_cracha2.Checked = True Then
                r_sql = "         select  a.tb_cracha_codigo         ,"
                r_sql = r_sql + "          a.tb_cracha_dt_inicio      ,"
                r_sql = r_sql + "          a.tb_cracha_dt_fim         ,"
                r_sql = r_sql + "          b.tb_funcionario_codigo    ,"
                r_sql = r_sql + "          b.tb_funcionario_nome      ,"
                r_sql = r_sql + "          a.tb_cracha_visitante       "
                r_sql = r_sql + "    from  tb_cracha  a               ,"
                r_sql = r_sql + "          tb_funcionario  b           "
                r_sql = r_sql + "   where  a.tb_funcionario_codigo = b.tb_funcionario_codigo "
                If txt_tb_funcionario_codigo.Text <> "" Then
                    r_sql = r_sql + "     and   b.tb_funcionario_codigo = " & Val(txt_tb_funcionario_codigo.Text)
                End If
                If Val(parm3) < 9000 Then
                    r_sql = r_sql + "   and  a.tb_empresa_codigo in " & Fg_grupo_empresa()
                    If g_tipo_acesso <> "condominio" Then
                        vfunc = filtro_para_banco("1", "", "", txt_tb_funcionario_codigo.Text, "")
                        If vfunc <> "" Then
                            r_sql = r_sql + "     and  b.tb_funcionario_codigo in (" & vfunc & ")"
                        End If
                    End If
                Else
                    r_sql = r_sql + "   and  a.tb_empresa_codigo " & IIf(InStr(1, parm3, "(") > 0, "in", "=") & parm3
                End If
                If parm1 <> "" Then
                    r_sql = r_sql + "     and  a.tb_cracha_codigo  = " & parm1
                End If
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb_cracha_codigo like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                If txt_dt_inicio.Text <> "" Then
                    ' The typed date gets " 00:00:00" appended and goes through f_dtgra rather
                    ' than f_dthgra. Rows starting on the typed day at midnight or later are
                    ' included.
                    r_sql = r_sql + "     and a.tb_cracha_dt_inicio >= " & f_dtgra(txt_dt_inicio.Text & " " & "00:00:00")
                End If
                r_sql = r_sql + " order by a.tb_cracha_codigo  desc ,"
                r_sql = r_sql + "          a.tb_cracha_dt_inicio    ,"
                r_sql = r_sql + "          a.tb_cracha_dt_fim       ,"
                r_sql = r_sql + "          b.tb_funcionario_codigo  ,"
                r_sql = r_sql + "          b.tb_funcionario_nome     "
            End If
        End If 'cracha
        '===========


        '=======================
        If (par_tipo = "Todos com permissão de acesso") Then
            ' This block covers codes above 9000 except 9998. The keyword handling below can
            ' narrow it to one code inside that range. Columns are code, name, rg, company and
            ' fazhoraextra, in that order.
            r_sql = "         select  tb_funcionario_codigo  , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "           tb_funcionario_nome   , " '1
            r_sql = r_sql + "           tb_funcionario_rg , " '2
            r_sql = r_sql + "           tb_empresa_codigo     , " '3
            r_sql = r_sql + "           tb_funcionario_fazhoraextra " ' 4
            r_sql = r_sql + "     from  tb_funcionario       "
            r_sql = r_sql + "    where  tb_empresa_codigo > 9000  " 'ref. visitantes
            r_sql = r_sql + "      and  tb_empresa_codigo <> 9998   " 'ref. para colocar os demitidos

            vsql = ""
            ' When sorting by name, the search box is checked for four exact words. If it holds
            ' one of them, the text becomes a company filter instead of a name pattern, and vsql =
            ' "nao" stops the name LIKE below from being added. For example, "prestador" gives
            ' company 9997 with fazhoraextra '1', and "corretor" gives 9997 with '0'.
            If opt_func1.Checked = True Then
                If txt_pesquisa.Text = "visitante" Then
                    r_sql = r_sql + "      and  tb_empresa_codigo = 9999  "
                    vsql = "nao"
                End If
                If txt_pesquisa.Text = "prestador" Then
                    r_sql = r_sql + "      and  tb_empresa_codigo = 9997  "
                    r_sql = r_sql + "      and  tb_funcionario_fazhoraextra = '1' "
                    vsql = "nao"
                End If
                If txt_pesquisa.Text = "corretor" Then
                    r_sql = r_sql + "      and  tb_empresa_codigo = 9997  "
                    r_sql = r_sql + "      and  tb_funcionario_fazhoraextra = '0' "
                    vsql = "nao"
                End If
                If txt_pesquisa.Text = "empregado" Then
                    r_sql = r_sql + "      and  tb_empresa_codigo = 9996  "
                    vsql = "nao"
                End If
            End If
            ' The sort option also chooses which column the search box matches: code, name or rg.
            ' Each uses the same wildcard pieces. Matching the numeric code with LIKE relies on
            ' the database converting it to text.
            If opt_func0.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb_funcionario_codigo like '" & val_par1 & v_pesquisa & val_par2 & "'"

                End If
                r_sql = r_sql + " order by  tb_funcionario_codigo"
            ElseIf opt_func1.Checked = True Then
                ' vsql is empty unless a keyword matched above. So any other text, such as a
                ' partial name, falls through to the ordinary name pattern.
                If vsql = "" Then
                    If txt_pesquisa.Text <> "" Then
                        r_sql = r_sql + "    and  tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
                    End If
                End If
                r_sql = r_sql + " order by  tb_funcionario_nome "
            ElseIf opt_func2.Checked = True Then 'rg
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  tb_funcionario_rg "
            ElseIf chk_fun.Checked = True Then
                r_sql = r_sql + " order by  a.tb_centrocusto_codigo "
            End If
        End If
        '=======================
        If (par_tipo = "Cadastro Geral do Condominio") Then 'tabela de cadastro de moradores e funcionarios do condominio
            ' This block has no company restriction ("1 = 1"). parm1 must match the vinculo column
            ' exactly. parm2 is always wrapped in "%" on both sides, whatever wildcard option is
            ' checked, so it is a contains-match on the name.
            r_sql = "         select   tb_funcionario_vinculo      , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "           tb_funcionario_nome         , " '1
            r_sql = r_sql + "           tb_empresa_codigo           , " '2
            r_sql = r_sql + "           tb_funcionario_fazhoraextra , " '3
            r_sql = r_sql + "           tb_funcionario_codigo         " '4
            r_sql = r_sql + "     from  tb_funcionario       "
            r_sql = r_sql + "    where  1 = 1  "
            If parm1 <> "" Then
                r_sql = r_sql + "     and tb_funcionario_vinculo  = '" & parm1 & "'"
            End If
            If parm2 <> "" Then
                r_sql = r_sql + "     and tb_funcionario_nome like '%" & parm2 & "%'"
            End If

            vsql = ""
            If opt_func1.Checked = True Then
                If txt_pesquisa.Text = "visitante" Then
                    r_sql = r_sql + "      and  tb_empresa_codigo = 9999  "
                    vsql = "nao"
                End If
                If txt_pesquisa.Text = "prestador" Then
                    r_sql = r_sql + "      and  tb_empresa_codigo = 9997  "
                    r_sql = r_sql + "      and  tb_funcionario_fazhoraextra = '1' "
                    vsql = "nao"
                End If
                If txt_pesquisa.Text = "corretor" Then
                    r_sql = r_sql + "      and  tb_empresa_codigo = 9997  "
                    r_sql = r_sql + "      and  tb_funcionario_fazhoraextra = '0' "
                    vsql = "nao"
                End If
                If txt_pesquisa.Text = "empregado" Then
                    r_sql = r_sql + "      and  tb_empresa_codigo = 9996  "
                    vsql = "nao"
                End If
            End If
            If opt_func0.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb_funcionario_codigo like '" & val_par1 & v_pesquisa & val_par2 & "'"

                End If
                r_sql = r_sql + " order by  tb_funcionario_codigo"
            ElseIf opt_func1.Checked = True Then
                If vsql = "" Then
                    If txt_pesquisa.Text <> "" Then
                        r_sql = r_sql + "    and  tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
                    End If
                End If
                r_sql = r_sql + " order by  tb_funcionario_nome "
            ElseIf opt_func2.Checked = True Then 'rg
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  tb_funcionario_rg "
            ElseIf chk_fun.Checked = True Then
                r_sql = r_sql + " order by  a.tb_centrocusto_codigo "
            End If
        End If

        '=======================
        If (par_tipo = "Empregado do Apto") Then
            r_sql = "          select  a.tb_funcionario_codigo  , "
            r_sql = r_sql + "           a.tb_funcionario_nome   , "
            r_sql = r_sql + "           a.tb_funcionario_rg , "
            r_sql = r_sql + "           a.tb_funcionario_vinculo  "
            r_sql = r_sql + "     from  tb_funcionario    a    , "
            r_sql = r_sql + "           tb09_apartamento  tb09   "
            r_sql = r_sql + "    where  a.tb_empresa_codigo = " & parm1
            r_sql = r_sql + "      and  a.tb_funcionario_vinculo = tb09.tb09_nome "
            If parm3 <> "todos" Then
                r_sql = r_sql + "      and  a.tb_funcionario_ativo = '1' "
            End If
            ' In this block, sorting by code searches the vinculo (apartment) column and orders by
            ' apartment code. Only name and rg search the columns their option names suggest.
            If opt_func0.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  a.tb_funcionario_vinculo like '" & val_par1 & v_pesquisa & val_par2 & "'"

                End If
                r_sql = r_sql + " order by  tb09.tb09_codigo"
            ElseIf opt_func1.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  a.tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  a.tb_funcionario_nome "
            ElseIf opt_func2.Checked = True Then 'rg
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  a.tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  a.tb_funcionario_rg "
            ElseIf chk_fun.Checked = True Then
                r_sql = r_sql + " order by  a.tb_centrocusto_codigo "
            End If
        End If

        '=======================
        If (par_tipo = "Empregado do Aptoacesso") Then
            ' One search box matches either name or rg. The OR is wrapped in parentheses so it
            ' stays inside the company and active filters; without them, "a and b or c" would
            ' return rg matches from any company. parm2 adds a second name pattern, combined with
            ' AND.
            r_sql = "          select  tb_funcionario_nome   , "
            r_sql = r_sql + "           tb_funcionario_rg , "
            r_sql = r_sql + "           tb_funcionario_codigo , "
            r_sql = r_sql + "           tb_funcionario_vinculo  "
            r_sql = r_sql + "     from  tb_funcionario       "
            r_sql = r_sql + "    where  tb_empresa_codigo = " & parm1
            r_sql = r_sql + "      and  tb_funcionario_ativo = '1' "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "      and  (tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
                r_sql = r_sql + "           or tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "' ) "
            End If
            If parm2 <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_nome like '" & val_par1 & parm2 & val_par2 & "'  "
            End If
            r_sql = r_sql + " order by  tb_funcionario_nome "
        End If
        '=======================
        '=======================
        If (par_tipo = "Empregado do Aptorg") Then
            ' When both are filled, the search box and parm2 are both applied to rg, so a row must
            ' match both patterns. Only active people of company parm1 are returned.
            r_sql = "          select  tb_funcionario_rg  , "
            r_sql = r_sql + "           tb_funcionario_nome    , "
            r_sql = r_sql + "           tb_funcionario_codigo  , "
            r_sql = r_sql + "           tb_funcionario_vinculo   "
            r_sql = r_sql + "     from  tb_funcionario       "
            r_sql = r_sql + "    where  tb_empresa_codigo = " & parm1
            r_sql = r_sql + "      and  tb_funcionario_ativo = '1' "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "'  "
            End If
            If parm2 <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_rg like '" & val_par1 & parm2 & val_par2 & "'  "
            End If
            r_sql = r_sql + " order by  tb_funcionario_rg "
        End If
        '=======================
        If (par_tipo = "Morador") Then ' moradores vinculo a apartamento cadastrado no cadastro geral do condominio 15/05/2014
            r_sql = "          select  a.tb_funcionario_vinculo    , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "           tb09.tb09_ramal             , " '1
            r_sql = r_sql + "           a.tb_funcionario_nome       , " '2
            r_sql = r_sql + "           a.tb_funcionario_codigo     , " '3
            r_sql = r_sql + "           a.tb_funcionario_interface2 , " '4
            r_sql = r_sql + "           a.tb_funcionario_rg           " '5
            r_sql = r_sql + "     from  tb_funcionario    a    , "
            r_sql = r_sql + "           tb09_apartamento  tb09   "
            r_sql = r_sql + "    where  a.tb_empresa_codigo = " & parm1
            r_sql = r_sql + "      and  a.tb_funcionario_vinculo = tb09.tb09_nome "
            If parm3 <> "todos" Then
                r_sql = r_sql + "      and  a.tb_funcionario_ativo = '1' "
            End If
            ' The parm2 pattern has no leading wildcard. With either wildcard option checked,
            ' parm2 "10" becomes '10%' and matches apartment names that start with 10. When no
            ' option is checked, p_per2 is appended as passed.
            If parm2 <> "" Then
                r_sql = r_sql + "      and  a.tb_funcionario_vinculo like '" & parm2 & val_par2 & "'  "
            End If
            If opt_func0.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  a.tb_funcionario_codigo like '" & val_par1 & v_pesquisa & val_par2 & "'"

                End If
                r_sql = r_sql + " order by  a.tb_funcionario_codigo"
            ElseIf opt_func1.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  a.tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  a.tb_funcionario_nome "
            ElseIf opt_func2.Checked = True Then 'apto moradores
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  a.tb_funcionario_vinculo like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  tb09.tb09_codigo "
            ElseIf chk_fun.Checked = True Then
                r_sql = r_sql + " order by  a.tb_centrocusto_codigo "
            End If
        End If
        '=======================
        If (par_tipo = "Moradoracesso") Then
            ' Only active residents of company parm1 are listed, sorted by name. The search box
            ' matches name or apartment, parenthesised so the OR does not escape the earlier
            ' filters. parm2 adds a separate name pattern, combined with AND.
            r_sql = "          select  a.tb_funcionario_nome       , "
            r_sql = r_sql + "           tb09.tb09_ramal             , "
            r_sql = r_sql + "           a.tb_funcionario_vinculo    , "
            r_sql = r_sql + "           a.tb_funcionario_interface2 , "
            r_sql = r_sql + "           a.tb_funcionario_codigo       "
            r_sql = r_sql + "     from  tb_funcionario    a    , "
            r_sql = r_sql + "           tb09_apartamento  tb09   "
            r_sql = r_sql + "    where  a.tb_empresa_codigo = " & parm1
            r_sql = r_sql + "      and  a.tb_funcionario_vinculo = tb09.tb09_nome "
            r_sql = r_sql + "      and  a.tb_funcionario_ativo = '1' "

            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "      and  (a.tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
                r_sql = r_sql + "           or a.tb_funcionario_vinculo like '" & val_par1 & v_pesquisa & val_par2 & "' ) "
            End If
            If parm2 <> "" Then
                r_sql = r_sql + "      and  a.tb_funcionario_nome like '" & val_par1 & parm2 & val_par2 & "'  "
            End If
            r_sql = r_sql + " order by  a.tb_funcionario_nome "
        End If '=======================
        If (par_tipo = "Ordem de Servico Interna") Then 'tabela de ordem de servico interna para mandar funcionario fazer alguma coisa em algum departamento
            ' This block lists the internal work orders of company parm1 with the assigned
            ' employee's name, ordered by number. It applies no search box or date filter.
            r_sql = "          select  tb13.tb13_numero           , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "           tb13.tb13_dt_ini_servico   , " '1
            r_sql = r_sql + "           tb13.tb13_dt_fim_servico   , " '2
            r_sql = r_sql + "           tb13.tb_funcionario_codigo , " '3
            r_sql = r_sql + "           tb51.tb_funcionario_nome     " '4
            r_sql = r_sql + "     from  tb13_os_interna     tb13 , "
            r_sql = r_sql + "           tb_funcionario tb51        "
            r_sql = r_sql + "    where  tb13.tb_funcionario_codigo = tb51.tb_funcionario_codigo "
            r_sql = r_sql + "      and  tb13.tb_empresa_codigo     = " & parm1
            r_sql = r_sql + " order by  tb13.tb13_numero "
        End If
        '=======================
        If (par_tipo = "Placa de Veiculo") Then ' Cadastro do numero da placa do veiculo no campo OBS_CARTAO do Cadastro Geral
            ' This block searches tb_funcionario_obs_cartao with the search box and sorts by name.
            ' It has no active filter, so inactive people of company parm1 are also returned.
            r_sql = "          select  tb_funcionario_codigo     , "
            r_sql = r_sql + "           tb_funcionario_nome       , "
            r_sql = r_sql + "           tb_funcionario_obs_cartao , "
            r_sql = r_sql + "           tb_funcionario_vinculo      "
            r_sql = r_sql + "     from  tb_funcionario       "
            r_sql = r_sql + "    where  tb_empresa_codigo = " & parm1
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_obs_cartao like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If
            r_sql = r_sql + " order by  tb_funcionario_nome "
        End If
        '============real
        If (par_tipo = "Prestador de Serviço") Then 'tabela do cadastro de prestador de servico
            '========================
            If parm2 = "" Then
                ' With parm2 empty, this returns the first 100 people of company parm1. Otherwise
                ' it returns the distinct people who have an authorisation row whose tb09_nome
                ' equals parm2. Both shapes end inside a WHERE clause, so the "and" filters
                ' appended below apply to either one.
                r_sql = "         select  top 100 tb51.tb_funcionario_codigo , "
                r_sql = r_sql + "          tb51.tb_funcionario_nome  ,  "
                r_sql = r_sql + "          tb51.tb_funcionario_rg  "
                r_sql = r_sql + "    from  tb_funcionario  tb51     "
                r_sql = r_sql + "   where  tb51.tb_empresa_codigo = " & parm1
            End If
            If parm2 <> "" Then
                r_sql = "         select  distinct tb51.tb_funcionario_codigo , "
                r_sql = r_sql + "          tb51.tb_funcionario_nome   , "
                r_sql = r_sql + "          tb51.tb_funcionario_rg   "
                r_sql = r_sql + "    from  tb_funcionario    tb51 ,     "
                r_sql = r_sql + "          tb10_autorizacao  tb10       "

                r_sql = r_sql + "   where  tb51.tb_funcionario_codigo = tb10.tb_funcionario_codigo "

                r_sql = r_sql + "     and  tb51.tb_empresa_codigo  = " & parm1
                r_sql = r_sql + "     and  tb09_nome               = '" & parm2 & "'"
            End If
            ' This filter and the search filters use the tb51 alias, which both shapes above
            ' define, so they attach correctly to whichever shape was built.
            If parm3 <> "todos" Then
                r_sql = r_sql + "      and  tb51.tb_funcionario_ativo = '1' "
            End If
            If opt_func0.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb51.tb_funcionario_codigo like '" & val_par1 & v_pesquisa & val_par2 & "'"

                End If
                ' TOP is applied after ORDER BY, so the 100-row cap keeps the first 100 rows in
                ' the chosen order. If no sort option is checked, no ORDER BY is added and the
                ' database picks which 100 rows to return.
                r_sql = r_sql + " order by  tb51.tb_funcionario_codigo"
            ElseIf opt_func1.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb51.tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  tb51.tb_funcionario_nome "
            ElseIf opt_func2.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb51.tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  tb51.tb_funcionario_rg "
            End If
        End If
        '==============================================================
        If (par_tipo = "Prestador de Serviço Interno") Then 'no estou adicionando as empresas que vao aparecer com OS de Prestador de Servico
            ' This block always filters on company parm1, on tb_funcionario_tipo 'sim' and on
            ' active people. Search and order follow the three sort options; when none is checked,
            ' no ORDER BY is added.
            r_sql = "         select  distinct tb51.tb_funcionario_codigo , "
            r_sql = r_sql + "          tb51.tb_funcionario_nome   , "
            r_sql = r_sql + "          tb51.tb_funcionario_rg       "
            r_sql = r_sql + "    from  tb_funcionario    tb51   "
            r_sql = r_sql + "   where  tb51.tb_empresa_codigo   = " & parm1
            r_sql = r_sql + "     and  tb51.tb_funcionario_tipo = 'sim' "
            r_sql = r_sql + "     and  tb51.tb_funcionario_ativo = '1' "

            If opt_func0.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb51.tb_funcionario_codigo like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  tb51.tb_funcionario_codigo"
            ElseIf opt_func1.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb51.tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  tb51.tb_funcionario_nome "
            ElseIf opt_func2.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb51.tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  tb51.tb_funcionario_rg "
            End If
        End If

        '=======================
        If (par_tipo = "Prestador de Serviçoacesso") Then
            ' Only active people of company parm1 are returned, capped at 100 rows sorted by name.
            ' The search box matches name or rg, and parm2 adds a further name pattern.
            r_sql = "          select  top 100 tb_funcionario_nome       , "
            r_sql = r_sql + "           tb_funcionario_rg     , "
            r_sql = r_sql + "           tb_funcionario_codigo     , "
            r_sql = r_sql + "           tb_funcionario_interface1   "
            r_sql = r_sql + "     from  tb_funcionario       "
            r_sql = r_sql + "    where  tb_empresa_codigo = " & parm1
            r_sql = r_sql + "      and  tb_funcionario_ativo = '1' "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "      and  (tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
                r_sql = r_sql + "           or tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "' ) "
            End If
            If parm2 <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_nome like '" & val_par1 & parm2 & val_par2 & "'  "
            End If
            r_sql = r_sql + " order by  tb_funcionario_nome "
        End If


        '=======================
        If (par_tipo = "Prestador de Serviçorg") Then
            ' This is the rg counterpart of the previous lookup, without the 100-row cap. The
            ' search box and parm2 must both match rg when both are set.
            r_sql = "          select  tb_funcionario_rg     , "
            r_sql = r_sql + "           tb_funcionario_nome       , "
            r_sql = r_sql + "           tb_funcionario_codigo     ,  "
            r_sql = r_sql + "           tb_funcionario_interface1   "
            r_sql = r_sql + "     from  tb_funcionario       "
            r_sql = r_sql + "    where  tb_empresa_codigo = " & parm1
            r_sql = r_sql + "      and  tb_funcionario_ativo = '1' "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "'  "
            End If
            If parm2 <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_rg like '" & val_par1 & parm2 & val_par2 & "'  "
            End If
            r_sql = r_sql + " order by  tb_funcionario_rg "
        End If
        '=======================
        If (par_tipo = "folga") Then
            ' This block returns the distinct folga values of company 9999 with type 'fo'. It
            ' ignores the search box and every parameter.
            r_sql = "       select distinct tb_feriado_folga  "
            r_sql = r_sql + "   from tb_feriado "
            r_sql = r_sql + "  where tb_empresa_codigo =  9999 "
            r_sql = r_sql + "    and tb_feriado_tipo= 'fo' "
            r_sql = r_sql + " order by  tb_feriado_folga"

        End If

        '======================
        If (par_tipo = "folgas_por_periodo") Then
            '=====================================================
            If parm1 <> "" Then 'funcionario
                ' The three shapes depend on the shared parameters: one employee (parm1 unquoted,
                ' so it must be numeric), one cost-centre group (parm2 quoted), or every row when
                ' both are empty. The group shape returns four columns, while the employee shape
                ' returns five, including the name.
                r_sql = "         select  b.tb_funcionario_codigo , "
                r_sql = r_sql + "          a.tb_funcionario_nome   , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_data_fim         , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b  , "
                r_sql = r_sql + "          tb_funcionario a    "

                r_sql = r_sql + "   where  b.tb_funcionario_codigo = a.tb_funcionario_codigo "
                r_sql = r_sql + "     and  b.tb_funcionario_codigo = " & parm1 & ""
            End If
            If parm2 <> "" Then  'controle de jornada grupo
                r_sql = "         select  b.tb_ccustog_nome       , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_data_fim         , "
                r_sql = r_sql + "          b.tb01_campo1            "
                r_sql = r_sql + "    from  tb01_func      b   "
                r_sql = r_sql + "   where  b.tb_ccustog_nome       = '" & parm2 & "'"
            End If
            If parm1 = "" And parm2 = "" Then
                r_sql = "         select  b.tb_ccustog_nome       , "
                r_sql = r_sql + "          b.tb_funcionario_codigo , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_data_fim         , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b   "
                r_sql = r_sql + "   where  1=1 "
            End If
            ' opt_folga_diaria0 overrides any parameter shape and lists all group rows. It writes
            ' "grupo" into parm2 and clears parm1 on the form. Those values persist, so a later
            ' call with neither option checked takes the parm2 branch and filters on the group
            ' name 'grupo'.
            If opt_folga_diaria0.Checked = True Then
                parm2 = "grupo"
                parm1 = ""
                r_sql = "         select  b.tb_ccustog_nome       , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_data_fim         , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b          "
                r_sql = r_sql + "   where  b.tb_ccustog_nome    <>'' "
            End If
            ' opt_folga_diaria1 lists all employee rows with a code above 0. It writes
            ' "funcionario" into parm1 and clears parm2. Since this test runs last, it wins if
            ' both options are checked.
            If opt_folga_diaria1.Checked = True Then
                parm1 = "funcionario"
                parm2 = ""
                r_sql = "         select  b.tb_funcionario_codigo , "
                r_sql = r_sql + "          a.tb_funcionario_nome   , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_data_fim         , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b  , "
                r_sql = r_sql + "          tb_funcionario a    "
                r_sql = r_sql + "   where  b.tb_funcionario_codigo = a.tb_funcionario_codigo "
                r_sql = r_sql + "     and  b.tb_funcionario_codigo > 0 "
            End If

            '==========================parte geral
            r_sql = r_sql + "       and  b.tb01_tipo = '3'  "
            ' This common tail is appended to whichever shape was built. Every shape ends inside a
            ' WHERE clause, so "and" is valid. It adds type '3' and uses the pieces at positions 1
            ' and 2 of parm3, split on "|", as bounds. A row is kept only if its start and end
            ' both fall inside that range.
            r_sql = r_sql + "     and  b.tb01_data_inicio   >= " & f_dthgra(piece(parm3, 1, "|"))
            r_sql = r_sql + "     and  b.tb01_data_fim      <= " & f_dthgra(piece(parm3, 2, "|"))
            r_sql = r_sql + " order by b.tb01_data_inicio desc "

        End If
        '=======================
        If (par_tipo = "folgas_diarias") Then
            '=====================================================

            If parm1 <> "" Then 'funcionario
                ' This has the same structure as the "folgas_por_periodo" lookup, but without the
                ' end-date column. It is the one-day variant, whose tail filters on type '2'.
                r_sql = "         select  b.tb_funcionario_codigo , "
                r_sql = r_sql + "          a.tb_funcionario_nome   , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b  , "
                r_sql = r_sql + "          tb_funcionario a    "
                r_sql = r_sql + "   where  b.tb_funcionario_codigo = a.tb_funcionario_codigo "
                r_sql = r_sql + "     and  b.tb_funcionario_codigo = " & parm1 & ""
            End If
            If parm2 <> "" Then  'controle de jornada grupo
                r_sql = "         select  b.tb_ccustog_nome       , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_campo1            "
                r_sql = r_sql + "    from  tb01_func      b   "
                r_sql = r_sql + "   where  b.tb_ccustog_nome       = '" & parm2 & "'"
            End If
            If parm1 = "" And parm2 = "" Then
                r_sql = "         select  b.tb_ccustog_nome       , "
                r_sql = r_sql + "          b.tb_funcionario_codigo , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b   "
                r_sql = r_sql + "   where  1=1 "
            End If
            ' As in "folgas_por_periodo", this option overwrites the shared parm1 and parm2, and
            ' the caller sees the new values after this function returns.
            If opt_folga_diaria0.Checked = True Then
                parm2 = "grupo"
                parm1 = ""
                r_sql = "         select  b.tb_ccustog_nome       , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b          "
                r_sql = r_sql + "   where  b.tb_ccustog_nome    <>'' "
            End If
            If opt_folga_diaria1.Checked = True Then
                parm1 = "funcionario"
                parm2 = ""
                r_sql = "         select  b.tb_funcionario_codigo , "
                r_sql = r_sql + "          a.tb_funcionario_nome   , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b  , "
                r_sql = r_sql + "          tb_funcionario a    "
                r_sql = r_sql + "   where  b.tb_funcionario_codigo = a.tb_funcionario_codigo "
                r_sql = r_sql + "     and  b.tb_funcionario_codigo > 0 "
            End If
            '==========================parte geral
            r_sql = r_sql + "       and  b.tb01_tipo = '2'  "
            ' Both bounds are applied to tb01_data_inicio. A daily record is kept when its start
            ' date falls between the two pieces of parm3.
            r_sql = r_sql + "     and  b.tb01_data_inicio   >= " & f_dthgra(piece(parm3, 1, "|"))
            r_sql = r_sql + "     and  b.tb01_data_inicio   <= " & f_dthgra(piece(parm3, 2, "|"))
            r_sql = r_sql + " order by b.tb01_data_inicio desc "

        End If
        '=======================
        If (par_tipo = "funcionario") Then 'tabela central para selecionar funcionario
            '=== se vier a partir do botao de cadastro/ coletivo - selecao de funcionario
            r_sql = "          select  a.tb_funcionario_codigo , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "           a.tb_funcionario_nome   , " '1
            r_sql = r_sql + "           b.tb_centrocusto_nome   , " '2
            r_sql = r_sql + "           a.tb_funcionario_interface2 , " '3
            r_sql = r_sql + "           a.tb_funcionario_rg       " '4 ' especialmente o campo 4 e inserido do select externo
            r_sql = r_sql + "     from  tb_funcionario      a , "
            r_sql = r_sql + "           tb_centrocusto       b  "
            ' With parm1 empty, this block covers every company returned by Fg_grupo_empresa();
            ' otherwise it covers only company parm1, unquoted. The inner join to tb_centrocusto
            ' drops employees whose cost-centre code has no row in that table.
            If parm1 = "" Then
                r_sql = r_sql + "   where  a.tb_empresa_codigo in " & Fg_grupo_empresa()
            Else
                r_sql = r_sql + "   where  a.tb_empresa_codigo = " & parm1
            End If
            r_sql = r_sql + "      and  a.tb_centrocusto_codigo = b.tb_centrocusto_codigo "
            ' When the checkbox is not ticked, inactive employees are listed too. This is the only
            ' lookup where the user controls that filter directly.
            If chk_nao_lista_funcionario_inativo.Checked = True Then
                r_sql = r_sql + "     and  tb_funcionario_ativo = '1' "
            End If
            ' g_ccusto_usuario is placed inside "in ( )", so it must hold at least one
            ' comma-separated cost-centre code for the statement to parse. It limits the list to
            ' the cost centres of the logged-in user.
            r_sql = r_sql + "      and  a.tb_centrocusto_codigo in (" & g_ccusto_usuario & ")"
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "    and  tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If

            If opt_func0.Checked = True Then
                r_sql = r_sql + " order by  tb_funcionario_codigo"
            ElseIf opt_func1.Checked = True Then
                r_sql = r_sql + " order by  tb_funcionario_nome "
            ElseIf chk_fun.Checked = True Then
                r_sql = r_sql + " order by  a.tb_centrocusto_codigo "
            End If
        End If
        '=======================
        If (par_tipo = "funcionarioTODOS") Then 'tabela central para selecionar funcionario EM TODAS AS EMPRESAS
            '=== se vier a partir do botao de cadastro/ coletivo - selecao de funcionario
            r_sql = "          select  a.tb_funcionario_codigo , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            ' This lookup spans every company with a code above 0. It applies no cost-centre or
            ' active filter, and unlike "funcionario" it has no join, so employees without a
            ' cost-centre row are also returned.
            r_sql = r_sql + "           a.tb_funcionario_nome   , " '1
            r_sql = r_sql + "           a.tb_funcionario_interface2 , " '2
            r_sql = r_sql + "           a.tb_funcionario_rg       " '3 ' especialmente este campo e inserido do select externo
            r_sql = r_sql + "     from  tb_funcionario      a   "
            r_sql = r_sql + "   where   a.tb_empresa_codigo > 0  "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "    and  tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If

            If opt_func0.Checked = True Then
                r_sql = r_sql + " order by  tb_funcionario_codigo"
            ElseIf opt_func1.Checked = True Then
                r_sql = r_sql + " order by  tb_funcionario_nome "
            ElseIf chk_fun.Checked = True Then
                r_sql = r_sql + " order by  a.tb_centrocusto_codigo "
            End If
        End If
        '=======================
        If (par_tipo = "funcionarioacesso") Then 'tabela de funcionario de acesso mas nao percebemos necessidade
            ' This block has no ORDER BY, so row order is left to the database. The search box and
            ' parm2 each add a name pattern, and both must match when both are set.
            r_sql = "          select  tb_funcionario_nome   , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "           tb_funcionario_codigo , " '1
            r_sql = r_sql + "           tb_funcionario_interface2   " '2
            r_sql = r_sql + "     from  tb_funcionario          "
            r_sql = r_sql + "    where  tb_empresa_codigo < 9000  "
            r_sql = r_sql + "      and  tb_centrocusto_codigo in (" & g_ccusto_usuario & ")"
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If
            If parm2 <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_nome like '" & val_par1 & parm2 & val_par2 & "'"
            End If
        End If
        '=======================
        If (par_tipo = "funcionariorg") Then
            ' This block searches rg within company parm1, with no active filter. Like the other
            ' rg lookups, the search box and parm2 combine with AND.
            r_sql = "          select  tb_funcionario_rg   , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "           tb_funcionario_nome , " '1
            r_sql = r_sql + "           tb_funcionario_codigo   " '2
            r_sql = r_sql + "     from  tb_funcionario       "
            r_sql = r_sql + "    where  tb_empresa_codigo = " & parm1
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "'  "
            End If
            If parm2 <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_rg like '" & val_par1 & parm2 & val_par2 & "'  "
            End If
            r_sql = r_sql + " order by  tb_funcionario_rg "
        End If
        '================
        If (par_tipo = "horario") Then 'tabela de horario
            ' The WHERE clause is added only when something is typed, so no "1 = 1" placeholder is
            ' needed. DISTINCT returns each schedule code once, with a constant blank second
            ' column.
            r_sql = " select distinct tb_horario_codigo, ' ' from tb_horario " 'corrigi para agilizar na hora da gravacao 15/05/2014
            If txt_pesquisa.Text <> "" Then 'nesta parte nao esta sendo permitido o descritor ja que o volume de informacao costuma ser muito grande
                r_sql = r_sql + " where   tb_horario_codigo like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If
            r_sql = r_sql + " order by  tb_horario_codigo"
        End If
        '================
        If (par_tipo = "horarios") Then 'tabela de horarios
            ' This is the same query as "horario", but it reads from tb_horarios instead of
            ' tb_horario.
            r_sql = " select distinct tb_horario_codigo, ' ' from tb_horarios " 'corrigi para agilizar na hora da gravacao 15/05/2014
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + " where   tb_horario_codigo like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If
            r_sql = r_sql + " order by  tb_horario_codigo"
        End If
        '================
        If (par_tipo = "horario_alt") Then 'tabela de horario alternado
            ' This lists the distinct alternating-schedule names, each with a blank second column.
            ' The optional filter starts with its own WHERE, since the base query has none.
            r_sql = "       select distinct tb_horario_alt_nome," 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "        ' '"
            r_sql = r_sql + "  from tb_horario_alt "
            If txt_pesquisa.Text <> "" Then 'nesta parte nao esta sendo permitido o descritor ja que o volume de informacao costuma ser muito grande
                r_sql = r_sql + " where   tb_horario_alt_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If
            r_sql = r_sql + " order by  tb_horario_alt_nome"
        End If

        '================
        If (par_tipo = "horario_dia") Then 'tabela de horarios do dia
            ' This returns every column of tb08_horario_dia. The sort option chooses both the
            ' searched column and the order: start date or cost centre. If no option is checked,
            ' there is no filter and no ORDER BY.
            r_sql = "         select  tb08_data_hora_inicio  , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "          tb08_data_hora_fim     , " '1
            r_sql = r_sql + "          tb08_seq               , " '2
            r_sql = r_sql + "          tb_ccustog_nome        , " '3
            r_sql = r_sql + "          tb_centrocusto_codigo  , " '4
            r_sql = r_sql + "          tb_funcionario_codigo  , " '5
            r_sql = r_sql + "          tb_horario_codigo      , " '6
            r_sql = r_sql + "          tb08_impar_par         , " '7
            r_sql = r_sql + "          tb08_ativo               " '8
            r_sql = r_sql + "    from  tb08_horario_dia         "
            If opt_func0.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "   where  tb08_data_hora_inicio  like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If

                r_sql = r_sql + " order by tb08_data_hora_inicio desc , "
                r_sql = r_sql + "          tb08_data_hora_fim         , "
                r_sql = r_sql + "          tb08_seq                     "
            End If
            If opt_func1.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    ' Matching the cost-centre code with LIKE relies on the database comparing it
                    ' as text. Within each cost centre, the newest start date comes first.
                    r_sql = r_sql + "   where  tb_centrocusto_codigo  like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by tb_centrocusto_codigo      , "
                r_sql = r_sql + "          tb08_data_hora_inicio Desc , "
                r_sql = r_sql + "          tb08_data_hora_fim         , "
                r_sql = r_sql + "          tb08_seq                     "

            End If

        End If
        '================
        If (par_tipo = "id_relogio") Then 'tabela para controle dos restaurantes
            ' This block reads the first-period settings of restaurant group parm1, skipping rows
            ' whose period name is blank. Unlike every other block, it runs the statement
            ' immediately through fg_sql with the label in saida. The recordset stays in the local
            ' rs, and only the SQL text is returned.
            r_sql = "         select  tb_confrelogio_tipo_controle , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "          tb02_periodo_nome1  , " '1
            r_sql = r_sql + "          tb02_periodo_ini1   , " '2
            r_sql = r_sql + "          tb02_periodo_fim1   , " '3
            r_sql = r_sql + "          tb02_valor1         , " '4
            r_sql = r_sql + "          tb02_demais1        " '5
            r_sql = r_sql + "    from  tb02_restaurante  "
            r_sql = r_sql + "   where  tb_ccustog_nome    = '" & parm1 & "'"
            r_sql = r_sql + "     and  tb02_periodo_nome1 <> ''"

            saida = "Seleciona controle do relogio"
            rs = fg_sql(r_sql, saida)

        End If
        '=======================
        If (par_tipo = "id_relogio1") Then 'tabela de id do relogio
            ' This lists all clocks of company g_empresa. Unlike "coletor", it does not filter on
            ' tb_confrelogio_captardados.
            r_sql = "         select  b.tb_confrelogio_codigo , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "          b.tb_confrelogio_nome , " '1
            r_sql = r_sql + "          b.tb_confrelogio_tipo_controle  " '2
            r_sql = r_sql + "    from  tb_confrelogio b "
            r_sql = r_sql + "   where  tb_empresa_codigo=" & g_empresa
            r_sql = r_sql + " order by b.tb_confrelogio_codigo"
        End If

        If (par_tipo = "inibir banco de horas") Then
            If parm1 <> "" Then
                ' These are the type '0' rows of one employee (parm1, unquoted), joined to get the
                ' name, newest first. If parm2 is also set, the group block below overwrites this
                ' statement.
                r_sql = "         select  b.tb_funcionario_codigo , "
                r_sql = r_sql + "          a.tb_funcionario_nome   , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_data_fim         , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b  , "
                r_sql = r_sql + "          tb_funcionario a    "
                r_sql = r_sql + "   where  b.tb_funcionario_codigo = " & parm1 & ""
                r_sql = r_sql + "     and  b.tb_funcionario_codigo = a.tb_funcionario_codigo "
                r_sql = r_sql + "     and  b.tb01_tipo = '0'  "
                r_sql = r_sql + " order by b.tb01_data_inicio desc "
            End If
            If parm2 <> "" Then
                ' The group rows are those with employee code 0 for cost-centre group parm2. The
                ' blank "nada" column fills the second position, which holds the name in the
                ' employee shape, so both shapes have five columns in the same order.
                r_sql = "         select  b.tb_ccustog_nome  , "
                r_sql = r_sql + "          '' as nada         , "
                r_sql = r_sql + "          b.tb01_data_inicio , "
                r_sql = r_sql + "          b.tb01_data_fim    , "
                r_sql = r_sql + "          b.tb01_campo1       "
                r_sql = r_sql + "    from  tb01_func      b    "
                r_sql = r_sql + "   where  b.tb_ccustog_nome = '" & parm2 & "'"
                r_sql = r_sql + "     and  b.tb_funcionario_codigo = 0 "
                r_sql = r_sql + "     and  b.tb01_tipo = '0'  "
                r_sql = r_sql + " order by b.tb01_data_inicio desc "
            End If

            ' With no parameter, this block combines employee rows and group rows (employee code
            ' 0) with UNION. UNION needs equal column counts, which the blank "nada" column
            ' provides. It also removes duplicate rows, and the final ORDER BY sorts the combined
            ' result.
            If parm1 = "" And parm2 = "" Then
                'funcionario
                r_sql = "         select  b.tb_funcionario_codigo , "
                r_sql = r_sql + "          a.tb_funcionario_nome   , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_data_fim         , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b  , "
                r_sql = r_sql + "          tb_funcionario a    "
                r_sql = r_sql + "   where  b.tb_funcionario_codigo = a.tb_funcionario_codigo "
                r_sql = r_sql + "     and  b.tb01_tipo = '0'  "
                r_sql = r_sql + " Union "
                'grupo de centro de custo
                r_sql = r_sql + "  select  b.tb_ccustog_nome  , "
                r_sql = r_sql + "          '' as nada         , "
                r_sql = r_sql + "          b.tb01_data_inicio , "
                r_sql = r_sql + "          b.tb01_data_fim    , "
                r_sql = r_sql + "          b.tb01_campo1       "
                r_sql = r_sql + "    from  tb01_func      b    "
                r_sql = r_sql + "   where  b.tb_ccustog_nome <>'' "
                r_sql = r_sql + "     and  b.tb_funcionario_codigo = 0 "
                r_sql = r_sql + "     and  b.tb01_tipo = '0'  "
                r_sql = r_sql + " order by b.tb01_data_inicio desc "

            End If
        End If
        '=======================

        If (par_tipo = "inibir_marcacoes_periodo") Then 'tabela de lista de inibicao de marcacoes por periodo , apenas para funcionario
            ' This lists type '1' records joined to employee names. Without parm1, it covers every
            ' employee; with parm1, it covers one employee, compared unquoted. The search box and
            ' wildcard options are ignored.
            r_sql = "         select  b.tb_funcionario_codigo , "
            r_sql = r_sql + "          a.tb_funcionario_nome   , "
            r_sql = r_sql + "          b.tb01_data_inicio      , "
            r_sql = r_sql + "          b.tb01_data_fim         , "
            r_sql = r_sql + "          b.tb01_campo1             "
            r_sql = r_sql + "    from  tb01_func      b  , "
            r_sql = r_sql + "          tb_funcionario a    "
            r_sql = r_sql + "   where  b.tb_funcionario_codigo = a.tb_funcionario_codigo "
            If parm1 <> "" Then
                r_sql = r_sql + "     and  b.tb_funcionario_codigo = " & parm1 & ""
            End If
            r_sql = r_sql + "     and  b.tb01_tipo = '1'  "
            r_sql = r_sql + " order by b.tb01_data_inicio desc "


        End If
        '=======================
        If (par_tipo = "justificativa") Then 'tabela de justificativa
            ' This block lists type '1' justifications for the companies from Fg_grupo_empresa()
            ' and the user's group g_usuario_grupo, excluding the '_modelo' row. Results are
            ' newest first.
            r_sql = "       select  tb_just_nome      ,"
            r_sql = r_sql + "        tb_just_nome_modelo  , "
            r_sql = r_sql + "        tb_just_gccusto_func , "
            r_sql = r_sql + "        tb_just_data_inicio  , "
            r_sql = r_sql + "        tb_just_data_fim       "
            r_sql = r_sql + "   from tb_justificativa "
            r_sql = r_sql + "  where  tb_empresa_codigo  in " & Fg_grupo_empresa()
            r_sql = r_sql + "    and  tb_usuario_grupo   = '" & g_usuario_grupo & "' "
            r_sql = r_sql + "    and  tb_just_nome <> '_modelo' "
            r_sql = r_sql + "    and  tb_just_tipo = '1' "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "  and   tb_just_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If
            ' The parm_passado filter is applied only when opt_justificativa0 is checked.
            ' Otherwise, justifications for every group or employee value are listed.
            If parm_passado <> "" And opt_justificativa0.Checked = True Then
                r_sql = r_sql + "  and   tb_just_gccusto_func = '" & parm_passado & "'"
            End If
            ' parm2 carries two pieces split on "|". If only one piece is filled, only that bound
            ' is applied: the first limits the start date from below, the second limits the end
            ' date from above. If both are empty, there is no date filter.
            If piece(parm2, 1, "|") = "" Or piece(parm2, 2, "|") = "" Then
                If piece(parm2, 1, "|") <> "" Then
                    r_sql = r_sql + "      and   tb_just_data_inicio >= " & f_dtgra(piece(parm2, 1, "|"))
                End If
                If piece(parm2, 2, "|") <> "" Then
                    r_sql = r_sql + "      and   tb_just_data_fim <= " & f_dtgra(piece(parm2, 2, "|"))
                End If
            End If
            ' With both pieces filled, AND binds tighter than OR, so the parenthesised clause
            ' reads "start within range, or end within range". For example, with a range from day
            ' 10 to day 20, a record running from day 5 to day 12 matches through its end date.
            If piece(parm2, 1, "|") <> "" And piece(parm2, 2, "|") <> "" Then
                r_sql = r_sql + "      and  (   tb_just_data_inicio >= " & f_dtgra(piece(parm2, 1, "|"))
                r_sql = r_sql + "                and   tb_just_data_inicio <= " & f_dtgra(piece(parm2, 2, "|"))
                r_sql = r_sql + "              "
                r_sql = r_sql + "             or   tb_just_data_fim >= " & f_dtgra(piece(parm2, 1, "|"))
                r_sql = r_sql + "             and   tb_just_data_fim <= " & f_dtgra(piece(parm2, 2, "|"))
                r_sql = r_sql + "           )"
            End If
            r_sql = r_sql + " order by  tb_just_data_inicio desc ,tb_just_nome, tb_just_gccusto_func"
        End If
        '=======================
        If (par_tipo = "justificativa coletiva") Then 'tabela de justificativa
            ' This is the type '0' counterpart of "justificativa". It applies no parm_passado or
            ' date filter, and sorts by newest start, then name.
            r_sql = "       select   tb_just_nome      ,"
            r_sql = r_sql + "       tb_just_nome_modelo  , "
            r_sql = r_sql + "       tb_just_gccusto_func , "
            r_sql = r_sql + "       tb_just_data_inicio  , "
            r_sql = r_sql + "       tb_just_data_fim       "
            r_sql = r_sql + "  from tb_justificativa "
            r_sql = r_sql + "  where  tb_empresa_codigo in " & Fg_grupo_empresa()
            r_sql = r_sql + "    and  tb_usuario_grupo  = '" & g_usuario_grupo & "' "
            r_sql = r_sql + "    and  tb_just_nome <> '_modelo' "
            r_sql = r_sql + "    and  tb_just_tipo = '0' "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "  and  tb_just_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If
            r_sql = r_sql + " order by  tb_just_data_inicio desc ,tb_just_nome"
        End If
        '=======================
        If (par_tipo = "Observacao_por_periodo") Then 'objetivo do tratamento deste tipo e selecionar os meses de trabalho dos escalante

            ' This repeats the shape logic of "folgas_por_periodo" with type '4'. It also
            ' overwrites the shared parm1 and parm2 when an opt_folga_diaria option is checked.
            If parm1 <> "" Then 'funcionario selecionado
                r_sql = "         select  b.tb_funcionario_codigo , "
                r_sql = r_sql + "          a.tb_funcionario_nome   , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_data_fim         , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b  , "
                r_sql = r_sql + "          tb_funcionario a    "

                r_sql = r_sql + "   where  b.tb_funcionario_codigo = a.tb_funcionario_codigo "
                r_sql = r_sql + "     and  b.tb_funcionario_codigo = " & parm1 & ""
            End If
            If parm2 <> "" Then  'controle de jornada grupo
                r_sql = "         select  b.tb_ccustog_nome       , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_data_fim         , "
                r_sql = r_sql + "          b.tb01_campo1            "
                r_sql = r_sql + "    from  tb01_func      b   "
                r_sql = r_sql + "   where  b.tb_ccustog_nome       = '" & parm2 & "'"
            End If
            If parm1 = "" And parm2 = "" Then
                r_sql = "         select  b.tb_ccustog_nome       , "
                r_sql = r_sql + "          b.tb_funcionario_codigo , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_data_fim         , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b   "
                r_sql = r_sql + "   where  1=1 "
            End If
            ' Here too, the option overrides the parameter shapes. It writes "grupo" into the
            ' shared parm2, which then stays set for the caller's later use.
            If opt_folga_diaria0.Checked = True Then
                parm2 = "grupo"
                parm1 = ""
                r_sql = "         select  b.tb_ccustog_nome       , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_data_fim         , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b          "
                r_sql = r_sql + "   where  b.tb_ccustog_nome    <>'' "
            End If
            If opt_folga_diaria1.Checked = True Then
                parm1 = "funcionario"
                parm2 = ""
                r_sql = "         select  b.tb_funcionario_codigo , "
                r_sql = r_sql + "          a.tb_funcionario_nome   , "
                r_sql = r_sql + "          b.tb01_data_inicio      , "
                r_sql = r_sql + "          b.tb01_data_fim         , "
                r_sql = r_sql + "          b.tb01_campo1             "
                r_sql = r_sql + "    from  tb01_func      b  , "
                r_sql = r_sql + "          tb_funcionario a    "
                r_sql = r_sql + "   where  b.tb_funcionario_codigo = a.tb_funcionario_codigo "
                r_sql = r_sql + "     and  b.tb_funcionario_codigo > 0 "
            End If
            '==========================parte geral
            r_sql = r_sql + "       and  b.tb01_tipo = '4'  "
            ' As in "folgas_por_periodo", both the start and the end must lie within the two "|"
            ' pieces of parm3. So a record that crosses either bound is excluded.
            r_sql = r_sql + "     and  b.tb01_data_inicio   >= " & f_dthgra(piece(parm3, 1, "|"))
            r_sql = r_sql + "     and  b.tb01_data_fim      <= " & f_dthgra(piece(parm3, 2, "|"))
            r_sql = r_sql + " order by b.tb01_data_inicio desc "

        End If


        '=======================
        If (par_tipo = "parametro") Then  'parametro
            ' This returns the distinct parameter names stored under group parm1, compared as a
            ' quoted literal, each with a blank second column.
            r_sql = " select distinct tb_parametro_nome , '' as nada from tb_parametro " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "     where tb_ccustog_nome = '" & parm1 & "'"
            r_sql = r_sql + " order by  tb_parametro_nome"
        End If
        '============================================================================
        If (par_tipo = "cesta") Then  'parametro de cesta
            ' This is the same query as "parametro", but with the fixed group '_cesta' in place of
            ' parm1.
            r_sql = " select distinct tb_parametro_nome , '' as nada from tb_parametro " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "     where tb_ccustog_nome = '_cesta'"
            r_sql = r_sql + " order by  tb_parametro_nome"
        End If
        '====================
        If (par_tipo = "vale") Then  'parametro de vale
            ' This is the same query as "parametro", but with the fixed group '_vale'.
            r_sql = " select distinct tb_parametro_nome , '' as nada from tb_parametro " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "     where tb_ccustog_nome = '_vale'"
            r_sql = r_sql + " order by  tb_parametro_nome"
        End If
        '=======================
        If (par_tipo = "Reserva") Then 'tabela de Reservas de salas de reunioes e ambulatorio
            ' parm1 is placed inside "in ( )", so the caller passes a comma list of type codes,
            ' for example "6,7". Results are newest first, then by employee code.
            r_sql = "         select  tb01.tb_funcionario_codigo , "
            r_sql = r_sql + "          tb01.tb01_data_inicio      , "
            r_sql = r_sql + "          tb01.tb01_data_fim         , "
            r_sql = r_sql + "          tb01.tb01_campo1           , "
            r_sql = r_sql + "          tb01.tb01_observacao       , "
            r_sql = r_sql + "          tb01.tb01_tipo             , "
            r_sql = r_sql + "          tb51.tb_funcionario_nome   , "
            r_sql = r_sql + "          tb51.tb_funcionario_vinculo  "
            r_sql = r_sql + "    from  tb01_func      tb01 , "
            r_sql = r_sql + "          tb_funcionario tb51   "
            r_sql = r_sql + "   where  tb01.tb_funcionario_codigo = tb51.tb_funcionario_codigo "
            r_sql = r_sql + "     and  tb01.tb01_tipo in  (" & parm1 & ") "  '7=Reservas de troca de turno, 6=reservas de sala de reuniao
            ' Only a non-empty parm2 enables the date range, and it then also uses parm3. The
            ' start bound uses 00:00:00 on parm2's day and the end bound uses 23:59:59 on parm3's
            ' day, so both whole days are included.
            If parm2 <> "" Then
                r_sql = r_sql + "     and  tb01.tb01_data_inicio   >= " & f_dthgra(parm2 & " " & "00:00:00")
                r_sql = r_sql + "     and  tb01.tb01_data_fim      <= " & f_dthgra(parm3 & " " & "23:59:59")
            End If

            r_sql = r_sql + " order by tb01.tb01_data_inicio   desc , "
            r_sql = r_sql + "          tb01.tb01_data_fim      desc , "
            r_sql = r_sql + "          tb01.tb_funcionario_codigo     "
        End If
        '=======================
        If (par_tipo = "Reserva do Apartamento") Then 'tabela de Reservas de um Apartamento
            '====para o estado inicial quando tela e aberta
            r_sql = "         select  tb01.tb_funcionario_codigo , "
            ' This has the same columns and type list as "Reserva". It filters on the person's
            ' vinculo equal to parm2 instead of a date range, so every date for that apartment is
            ' listed.
            r_sql = r_sql + "          tb01.tb01_data_inicio      , "
            r_sql = r_sql + "          tb01.tb01_data_fim         , "
            r_sql = r_sql + "          tb01.tb01_campo1           , "
            r_sql = r_sql + "          tb01.tb01_observacao       , "
            r_sql = r_sql + "          tb01.tb01_tipo             , "
            r_sql = r_sql + "          tb51.tb_funcionario_nome   , "
            r_sql = r_sql + "          tb51.tb_funcionario_vinculo  "
            r_sql = r_sql + "    from  tb01_func      tb01 , "
            r_sql = r_sql + "          tb_funcionario tb51   "
            r_sql = r_sql + "   where  tb01.tb_funcionario_codigo  = tb51.tb_funcionario_codigo "
            r_sql = r_sql + "     and  tb01.tb01_tipo in  (" & parm1 & ") "  '7=Reservas de troca de turno, 6=reservas de sala de reuniao
            r_sql = r_sql + "     and  tb51.tb_funcionario_vinculo = '" & parm2 & "'"
            r_sql = r_sql + " order by tb01.tb01_data_inicio   desc , "
            r_sql = r_sql + "          tb01.tb01_data_fim      desc , "
            r_sql = r_sql + "          tb01.tb_funcionario_codigo     "
        End If

        '=======================
        If (par_tipo = "Restaurante") Then ' tabela de restaurantes
            ' This lists each restaurant group with its control type. DISTINCT collapses repeated
            ' rows, and only rows with tb02_lugar '1' are kept.
            r_sql = "         select  distinct tb_ccustog_nome     , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "          tb_confrelogio_tipo_controle   " '1
            r_sql = r_sql + "    from  tb02_restaurante  "
            r_sql = r_sql + "   where  tb02_lugar = '1' "  'existe um numero que solicitamos manter que este campo seja fixo como um para controlar onde e lugar de refeicao
            r_sql = r_sql + " order by  tb_ccustog_nome"
        End If
        '=======================
        If (par_tipo = "Serviço Externo") Then 'tabela de serviço externo
            ' This lists type '9' records, optionally for one employee given by Val(parm1),
            ' ordered by service date and time. It does not join the employee table, so no names
            ' are returned.
            r_sql = "         select  tb_funcionario_codigo , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "          tb01_data_inicio      , "
            r_sql = r_sql + "          tb01_dathora_servico  , "
            r_sql = r_sql + "          tb01_tipo             , "
            r_sql = r_sql + "          tb01_campo1           , "
            r_sql = r_sql + "          tb01_observacao         "
            r_sql = r_sql + "    from  tb01_func      "

            r_sql = r_sql + "   where  tb01_tipo             = '9' "
            If parm1 <> "" Then
                r_sql = r_sql + "     and  tb_funcionario_codigo = " & Val(parm1)
            End If
            If parm2 <> "" Then  'tratar o dia da data realizada para alcançar meses INTEIROS independente de como foi gerado
                r_sql = r_sql + "     and  tb01_data_inicio      >= " & f_dtgra(parm2)
                ' The day for the upper bound is taken from the first two characters of the day
                ' before parm2, which assumes dd/mm/yyyy short-date text. For example, a start day
                ' of 15 gives 14. A start day of 1 gives the last day of the previous month, such
                ' as 31, which the next line caps at 28.
                mes = Mid(DateAdd("d", -1, parm2), 1, 2)
                If Val(mes) > 28 Then mes = "28"
                ' Adding 40 days to the first of parm2's month always lands between the 10th and
                ' the 13th of the following month. Mid(parm2, 4, 2) and Mid(parm2, 7, 4) read the
                ' month and year from the dd/mm/yyyy text.
                fim = DateAdd("d", 40, "01/" & Mid(parm2, 4, 2) & "/" & Mid(parm2, 7, 4))
                ' The day of that result is replaced by mes, keeping "/mm/yyyy". For a start day
                ' of 15, the bound becomes day 14 of the next month, so the range covers one full
                ' month.
                fim = mes & Mid(fim, 3, 8)
                r_sql = r_sql + "     and  tb01_data_inicio      <= " & f_dtgra(fim)
            End If
            r_sql = r_sql + " order by tb01_dathora_servico      " 'E necessario para que seja usado um indice existente
        End If
        '=======================
        If (par_tipo = "Tabela de Data") Then 'tabela de data
            ' This reads the parameter rows whose group starts with "_tabela_data", keeping only
            ' sequence 0. In LIKE, "_" matches any single character, so the leading underscore is
            ' not a literal test.
            r_sql = "         select  tb_parametro_nome   , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "          tb_parametro_seq     , " '1
            r_sql = r_sql + "          tb_parametro_opcao     " '2
            r_sql = r_sql + "    from  tb_parametro           "
            r_sql = r_sql + "   where  tb_ccustog_nome  like  '_tabela_data%'"
            r_sql = r_sql + "     and  tb_parametro_seq   = 0   "
            r_sql = r_sql + " order by tb_parametro_nome   , "
            r_sql = r_sql + "          tb_parametro_tipo    , "
            r_sql = r_sql + "          tb_parametro_seq       "
        End If
        '=======================
        If (par_tipo = "Tabela de Feriados") Then 'tabela de feriados
            ' This has the same shape as "Tabela de Data", for groups starting with "_feriado",
            ' and returns the group name as an extra first column.
            r_sql = "         select  tb_ccustog_nome     , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "          tb_parametro_nome   , " '1
            r_sql = r_sql + "          tb_parametro_seq    , " '2
            r_sql = r_sql + "          tb_parametro_opcao    " '3
            r_sql = r_sql + "    from  tb_parametro          "
            r_sql = r_sql + "   where  tb_ccustog_nome  like  '_feriado%'"
            r_sql = r_sql + "     and  tb_parametro_seq   = 0 "
            r_sql = r_sql + " order by  tb_parametro_nome , "
            r_sql = r_sql + "          tb_parametro_tipo  , "
            r_sql = r_sql + "          tb_parametro_seq     "
        End If
        '=======================
        If (par_tipo = "Tabela de Sirene") Then 'tabela de sirene
            ' This has the same shape as "Tabela de Feriados", for groups starting with "_sirene".
            ' The same single-character "_" rule applies to the pattern.
            r_sql = "         select  tb_ccustog_nome     , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "          tb_parametro_nome   , " '1
            r_sql = r_sql + "          tb_parametro_seq    , " '2
            r_sql = r_sql + "          tb_parametro_opcao    " '3
            r_sql = r_sql + "    from  tb_parametro          "
            r_sql = r_sql + "   where  tb_ccustog_nome  like  '_sirene%'"
            r_sql = r_sql + "     and  tb_parametro_seq   = 0 "
            r_sql = r_sql + " order by  tb_parametro_nome , "
            r_sql = r_sql + "          tb_parametro_tipo  , "
            r_sql = r_sql + "          tb_parametro_seq     "
        End If

        '=======================
        If (par_tipo = "visitante") Then 'visitante
            '=== se vier a partir do botao de cadastro/ coletivo - selecao de funcionario
            If (par_tipo = "visitante") And chk_fun.Checked = True Then
                ' With chk_fun ticked, this variant joins the cost-centre table to add its name.
                ' The alias a defined here is what the chk_fun ORDER BY below refers to. That
                ' ORDER BY is reached only when chk_fun is ticked and no sort option is checked.
                r_sql = "          select  a.tb_funcionario_codigo , " 'corrigi para agilizar na hora da gravacao 15/05/2014
                r_sql = r_sql + "           a.tb_funcionario_nome   , " '1
                r_sql = r_sql + "           a.tb_funcionario_rg , " '2
                r_sql = r_sql + "           b.tb_centrocusto_nome     " '3
                r_sql = r_sql + "     from  tb_funcionario      a , "
                r_sql = r_sql + "           tb_centrocusto       b  "
                r_sql = r_sql + "    where  tb_empresa_codigo = 9999 "
                r_sql = r_sql + "      and  a.tb_centrocusto_codigo = b.tb_centrocusto_codigo "
            Else
                ' Without chk_fun, this is the plain company-9999 list of code, name and rg. The
                ' sort option then chooses the searched column and the order, as in the other
                ' person lookups.
                r_sql = "         select  tb_funcionario_codigo , " 'corrigi para agilizar na hora da gravacao 15/05/2014
                r_sql = r_sql + "           tb_funcionario_nome  ,  " '1
                r_sql = r_sql + "           tb_funcionario_rg  " '2
                r_sql = r_sql + "     from  tb_funcionario       "
                r_sql = r_sql + "    where  tb_empresa_codigo = 9999"
            End If
            If opt_func0.Checked = True Then


                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb_funcionario_codigo like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  tb_funcionario_codigo"
            ElseIf opt_func1.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  tb_funcionario_nome "
            ElseIf opt_func2.Checked = True Then
                If txt_pesquisa.Text <> "" Then
                    r_sql = r_sql + "    and  tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "'"
                End If
                r_sql = r_sql + " order by  tb_funcionario_rg "
            ElseIf chk_fun.Checked = True Then
                r_sql = r_sql + " order by  a.tb_centrocusto_codigo "
            End If
        End If

        '=================
        If (par_tipo = "visitanteacesso") Then 'tabela de visitante de acesso para definir quem e que podera ter acesso
            ' This lists company 9999 people by name, with the search box matching name or rg.
            ' parm1 adds a name pattern built with the same wildcard pieces, and it must also
            ' match.
            r_sql = "          select  tb_funcionario_nome   , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "           tb_funcionario_rg , " '1
            r_sql = r_sql + "           tb_funcionario_codigo   " '2
            r_sql = r_sql + "     from  tb_funcionario       "
            r_sql = r_sql + "    where  tb_empresa_codigo = 9999  "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "      and  (tb_funcionario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
                r_sql = r_sql + "           or tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "' ) "
            End If
            If parm1 <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_nome like '" & val_par1 & parm1 & val_par2 & "'  "
            End If
            r_sql = r_sql + " order by  tb_funcionario_nome "
        End If
        '=======================
        If (par_tipo = "visitanterg") Then 'tabela de visitante de acesso por rg
            ' This is the rg counterpart of "visitanteacesso". When both are set, the search box
            ' and parm1 must both match rg.
            r_sql = "          select  tb_funcionario_rg   , " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "           tb_funcionario_nome , " '1
            r_sql = r_sql + "           tb_funcionario_codigo   " '2
            r_sql = r_sql + "     from  tb_funcionario       "
            r_sql = r_sql + "    where  tb_empresa_codigo = 9999  "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_rg like '" & val_par1 & v_pesquisa & val_par2 & "'  "
            End If
            If parm1 <> "" Then
                r_sql = r_sql + "      and  tb_funcionario_rg like '" & val_par1 & parm1 & val_par2 & "'  "
            End If
            r_sql = r_sql + " order by  tb_funcionario_rg "
        End If
        '=======================
        If (par_tipo = "usuario") Then 'tabela de usuario
            ' The search box filters on the user's display name, while the list is ordered by
            ' login. DISTINCT keeps one row per login and name pair.
            r_sql = "         select distinct tb_usuario_usuario," 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "         tb_usuario_nome" '1
            r_sql = r_sql + "    from tb_usuario "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + " where  tb_usuario_nome like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If
            r_sql = r_sql + " order by  tb_usuario_usuario"
        End If
        '=======================
        If (par_tipo = "grupo usuario") Then 'tabela de grupo usuario
            ' This lists the distinct logins found in tb_usuariomenu, each with an empty second
            ' column. The search box matches the login itself.
            r_sql = "         select  distinct tb_usuario_usuario, " 'corrigi para agilizar na hora da gravacao 15/05/2014
            r_sql = r_sql + "          '' as ''" '1
            r_sql = r_sql + "    from  tb_usuariomenu "
            If txt_pesquisa.Text <> "" Then
                r_sql = r_sql + " where  tb_usuario_usuario like '" & val_par1 & v_pesquisa & val_par2 & "'"
            End If
            r_sql = r_sql + " order by  tb_usuario_usuario"
        End If
        ' The returned value is r_sql as left by the matching block, or "" when p_tipo matched
        ' none. Only "id_relogio" has already executed its statement.
        fcon_ssql = r_sql
    End Function

#End Region

End Class
