' Helpers that format numbers, times and dates for display, turn dates into SQL literals for the
' database dialect named in g_base, switch the form cursor around long operations, and build a
' comma-separated list of employee codes. f_dtgra, f_dthgra and filtro_para_banco read g_base, so
' it must be set before any SQL is built. filtro_para_banco uses the company list from
' Fg_grupo_empresa, the date literals from f_dtgra and the
' g_filtro_para_acesso_ao_banco_de_dados_* globals to add conditions to a single query.
Imports System.Drawing.Printing
Partial Module Module1





	''' <summary>
	''' Removes one pipe-delimited field from p_form_no_ar. It tries three patterns in turn: p_text
	''' without its first character wrapped in asterisks, then "*x" plus p_text plus "*", then
	''' p_text wrapped in asterisks. Each search stops at the first pair of consecutive empty
	''' pieces. The match is removed together with both surrounding pipes, so a field with no pipe
	''' on one side is not removed. If g_erro starts with "*erro*", or no pattern matches, the
	''' result is "".
	''' </summary>
	Public Function Fg_tirar_me_text(p_form_no_ar, p_text)
		Dim iCont As Integer

		Dim result, yy As String
		Fg_tirar_me_text = ""
		If Mid(g_erro, 1, 6) = "*erro*" Then
			Exit Function

		End If

		yy = "" : result = ""
		If g_erro <> "terminar por erro" And g_erro <> "*sair*" Then
			Sg_MousePointer_modulo(vbDefault)
		End If
		iCont = 1 : While (InStr(1, piece(p_form_no_ar, iCont, "|"), "*" & Mid(p_text, 2, Len(p_text)) & "*") = 0)
			If piece(p_form_no_ar, iCont, "|") = "" And piece(p_form_no_ar, iCont + 1, "|") = "" Then
				Exit While
			End If
			iCont = iCont + 1
		End While
		' tirar o me 
		If InStr(1, piece(p_form_no_ar, iCont, "|"), "*" & Mid(p_text, 2, Len(p_text)) & "*") > 0 Then
			' Example: with "|*abc*|*def*|" and a match on "*abc*", Replace drops "|*abc*|" and
			' leaves "*def*|".
			Fg_tirar_me_text = Replace(p_form_no_ar, "|" & piece(p_form_no_ar, iCont, "|") & "|", "")
		Else

			iCont = 1 : While (InStr(1, piece(p_form_no_ar, iCont, "|"), "*x" & p_text & "*") = 0)
				If piece(p_form_no_ar, iCont, "|") = "" And piece(p_form_no_ar, iCont + 1, "|") = "" Then
					Exit While
				End If
				iCont = iCont + 1
			End While
			If InStr(1, piece(p_form_no_ar, iCont, "|"), "*x" & p_text & "*") > 0 Then
				Fg_tirar_me_text = Replace(p_form_no_ar, "|" & piece(p_form_no_ar, iCont, "|") & "|", "")
			Else
				iCont = 1 : While (InStr(1, piece(p_form_no_ar, iCont, "|"), "*" & p_text & "*") = 0)
					If piece(p_form_no_ar, iCont, "|") = "" And piece(p_form_no_ar, iCont + 1, "|") = "" Then
						Exit Function
					End If
					iCont = iCont + 1
				End While
				Fg_tirar_me_text = Replace(p_form_no_ar, "|" & piece(p_form_no_ar, iCont, "|") & "|", "")
			End If
		End If

	End Function

	''' <summary>
	''' Pair with fim_proc: this shows the hourglass and a wait message, and fim_proc restores the
	''' default cursor.
	''' </summary>
	Public Sub ini_proc(ByVal p_form As Form)
		Sg_MousePointer(p_form, vbHourglass)
		msg_proc(1, "Aguarde o término do processamento...")
		Sg_DoEvents()
	End Sub
	Public Sub fim_proc(ByVal p_form As Form, ByVal x As String)

		Sg_MousePointer(p_form, vbDefault)
		' An empty message falls back to "Concluído".
		If x = "" Then
			x = "Concluído"
		End If
		msg_proc(1, x)
	End Sub
	Public Sub msg_proc(p_pos As Integer, x As String)

	End Sub
	''' <summary>
	''' Only the three recognised cursors are applied; any other value leaves the form's cursor
	''' unchanged.
	''' </summary>
	Public Sub Sg_MousePointer(p_form As System.Windows.Forms.Form, p_pointer As System.Windows.Forms.Cursor)
		If p_pointer = vbDefault Then
			p_form.Cursor = vbDefault
		End If
		If p_pointer = vbSizePointer Then
			p_form.Cursor = vbSizePointer
		End If
		If p_pointer = vbHourglass Then
			p_form.Cursor = vbHourglass
		End If
	End Sub

	Public Sub Sg_DoEvents()
	End Sub
	''' <summary>
	''' Returns the last p_qtd characters. For example, ("00045", 3) starts Mid at 5 - 2 = 3 and
	''' gives "045". A string no longer than p_qtd is returned whole.
	''' </summary>
	Public Function Fg_str_direita(p_dado, p_qtd) As String
		Dim s_ini As Integer
		s_ini = p_qtd - 1
		If Len(p_dado) > s_ini Then
			Fg_str_direita = Mid(p_dado, Len(p_dado) - (p_qtd - 1), Len(p_dado))
		Else
			Fg_str_direita = p_dado
		End If

	End Function
	''' <summary>
	''' Formats a value by the mask in p_tipo. A null or empty value, or an unknown mask, gives "".
	''' A runtime error shows a message box with both parameters.
	''' </summary>
	Public Function Fedit_nro(p_var, p_tipo) As String
		On Error GoTo Pedit_nro
		Fedit_nro = ""
		Dim varr, yy, xx As String
		Dim poz As Integer

		varr = p_var
		If f_Null(varr) = "" Then
			Fedit_nro = ""
			Exit Function
		End If
		' Left-pads with zeros and keeps three digits: 5 becomes "005" and then "0:05".
		If p_tipo = "@:@@" Then
			xx = Fg_str_direita("0000" & varr, 3)
			Fedit_nro = Mid(xx, 1, 1) & ":" & Mid(xx, 2, 2)
			Exit Function
		End If
		If p_tipo = "@@:@@" Then
			xx = Fg_str_direita("0000" & varr, 4)
			Fedit_nro = Mid(xx, 1, 2) & ":" & Mid(xx, 3, 2)
			Exit Function
		End If

		' Separators are stripped and the last five digits are kept. The second Val drops leading
		' zeros, and a comma goes before the last two digits: "12,5" becomes 125, then "1,25", and
		' 7 becomes "0,07".
		If p_tipo = "@@@,@@" Then
			varr = Replace(varr, ",", "")
			varr = Replace(varr, ".", "")
			varr = Val(varr)
			xx = Fg_str_direita("00000" & varr, 5)
			xx = Val(xx)
			If Len(xx) = 1 Then
				xx = "0,0" & xx
			Else
				If Len(xx) = 2 Then
					xx = "0," & xx
				Else
					xx = Mid(xx, 1, Len(xx) - 2) & "," & Mid(xx, Len(xx) - 1, Len(xx))
				End If
			End If
			Fedit_nro = xx
			Exit Function
		End If
		' Walks the digits right to left and puts a dot before every completed group of three. The
		' loop exits as soon as the leftmost digit is added, so there is never a leading dot:
		' 1234567 gives "1.234.567".
		If p_tipo = "###.###" Then
			varr = Val(Replace(varr, ".", ""))
			varr = Replace(varr, ",", "")
			varr = Replace(varr, ".", "")
			yy = varr
			poz = Len(varr)
			Fedit_nro = ""
			xx = 1
			While Mid(varr, poz, 1) <> ""
				Fedit_nro = Mid(varr, poz, 1) & Fedit_nro
				If poz = 1 Then
					Exit Function
				End If
				If xx = 3 Then
					Fedit_nro = "." & Fedit_nro
					xx = 0
				End If
				poz = poz - 1
				xx = xx + 1

			End While
		End If
		Exit Function
Pedit_nro:
		MsgBox("Atenção erro na funcao Fedit_nro parâmetros : " & p_var & "  " & p_tipo)

	End Function

	''' <summary>
	''' Builds a SQL date literal. Values shorter than 11 characters are treated as a date only.
	''' Longer values have the part before the first space reformatted as a date, and the time part
	''' is appended unchanged. A null, empty or blank value gives the unquoted keyword null.
	''' </summary>
	Public Function f_dtgra(dt) As String
		Dim x As String
		Dim xx As String
		f_dtgra = ""
		If f_Null(dt) = "" Then
			f_dtgra = "null"
			Exit Function
		Else
			If Len(dt) < 11 Then
				dt = Fg_rec_strg(dt, "dd/MM/yyyy")

			Else

				xx = Fg_rec_strg(piece(dt, 1, " "), "dd/MM/yyyy")

				dt = xx & " " & piece(dt, 2, " ")
			End If
			x = Trim(dt)
			If x <> "" Then
				' Oracle gets a quoted date or to_date with a 24-hour mask, SQL Server gets the
				' yyyyMMdd form, MySQL gets dashes through Fg_dt_hora_traco, and any other base
				' gets cdate('...').
				If g_base = "oracle" Then
					If Len(Trim(dt)) < 11 Then
						f_dtgra = "'" & Trim(dt) & "'"
					Else
						f_dtgra = "to_date('" & Trim(dt) & "','dd/MM/yyyy hh24:mi:ss')"
					End If
				Else
					If g_base = "sqlserver" Then
						If Len(Trim(dt)) < 11 Then
							f_dtgra = "'" & Fg_rec_strg(Trim(dt), "yyyyMMdd") & "'"
						Else
							f_dtgra = "'" & Fg_rec_strg(Trim(dt), "yyyyMMdd hh:nn:ss") & "'"
						End If
					Else
						If g_base = "mysql" Then
							If Len(Trim(dt)) < 11 Then
								f_dtgra = "'" & Fg_dt_hora_traco(Trim(dt), "yyyy-MM-dd") & "'"
							Else
								f_dtgra = "'" & Fg_dt_hora_traco(Trim(dt), "yyyy-MM-dd HH:mm:ss") & "'"
							End If
						Else
							If Len(Trim(dt)) < 11 Then
								f_dtgra = "cdate('" & Fg_rec_strg(Trim(dt), "dd/MM/yyyy") & "') "
							Else
								f_dtgra = "cdate('" & Fg_rec_strg(Trim(dt), "dd/MM/yyyy HH:mm:ss") & "') "
							End If
						End If
					End If
				End If
			Else
				f_dtgra = "null"
			End If

		End If

	End Function
	''' <summary>
	''' Applies a Format pattern to CDate of the value; null or empty gives "". A conversion error
	''' jumps to Pdata, so the function returns without its result being set.
	''' </summary>
	Public Function Fg_dt_hora_traco(p_var, p_tipo) As String
		On Error GoTo Pdata
		Dim varr, yy As String
		Dim poz As Integer

		varr = p_var
		If f_Null(varr) = "" Then
			Fg_dt_hora_traco = ""
			Exit Function
		End If

		Fg_dt_hora_traco = Format(CDate(varr), p_tipo)

		Exit Function
Pdata:
	End Function

	''' <summary>
	''' Converts a count of minutes to H:MM, keeping a leading minus. For example, 135 gives
	''' Int(135/60) = 2 and 135 Mod 60 = 15, so "2:15"; -65 gives "-1:05". Zero, non-numeric or
	''' empty input gives "".
	''' </summary>
	Public Function f_qtd_hr(ByVal var) As String
		Dim x, xx, yy, sinal As String
		sinal = ""
		x = f_Null(var)
		If Mid(x, 1, 1) = "-" Then
			sinal = "-"
			x = x * -1
		End If
		If Val(x) = 0 Or f_Null(x) = "" Then
			f_qtd_hr = ""
			Exit Function
		End If

		xx = Int(x / 60)

		yy = Val(x) Mod 60

		f_qtd_hr = sinal & xx & ":" & Fg_str_direita("00" & (yy), 2)
	End Function

	''' <summary>
	''' Maps a stored flag to VB boolean numbers. Null, empty, "0", "False" and "Falso" give 0;
	''' anything else gives -1.
	''' </summary>
	Public Function fg_value(ByVal s_value)
		Dim x As String
		If f_Null(s_value) = "" Then
			fg_value = 0
			Exit Function
		Else
			x = s_value
			If x = "0" Or x = "False" Or x = "Falso" Or x = "" Then
				fg_value = 0
			Else
				fg_value = -1
			End If
		End If
	End Function

	Public Function Fg_grupo_empresa()
		Dim c As ADODB.Recordset
		Dim sql As String
		Dim x As String
		Fg_grupo_empresa = ""
		' The parentheses let the result follow an SQL "in" directly, as filtro_para_banco does.
		Fg_grupo_empresa = " (" & g_empresa & ") "
	End Function
	''' <summary>
	''' Same dialect choice as f_dtgra but at minute precision. An empty string gives null.
	''' </summary>
	Public Function f_dthgra(dth) As String
		If dth <> "" Then
			If g_base = "oracle" Then
				f_dthgra = " to_date('" & Fg_rec_strg(dth, "dd/MM/yyyy HH:mm") & "','dd/MM/yyyy hh24:mi') "
			Else
				If g_base = "sqlserver" Then
					f_dthgra = "'" & Fg_rec_strg(dth, "yyyyMMdd hh:nn") & "'"
				Else
					If g_base = "mysql" Then
						f_dthgra = "'" & Fg_dt_hora_traco(dth, "yyyy-MM-dd HH:mm") & "'"
					Else
						f_dthgra = " cdate('" & Fg_rec_strg(dth, "dd/MM/yyyy HH:mm") & "') "
					End If
				End If
			End If
		Else
			f_dthgra = "null"
		End If
	End Function

	Public Sub Progressini(ByVal s_max, ByVal s_msg)
		' A maximum below 1 is raised to 1 before it is stored in g_progress_max.
		If s_max < 1 Then
			s_max = 1
		End If
		If s_msg = "" Then
		Else
		End If
		g_progress_max = s_max
	End Sub
	Public Sub Progressvalue(ByVal s_value)
		Dim x As Long
		If Mid(g_parametro, 1, 7) = "central" Then
		End If
		x = s_value
		If x > g_progress_max Then
			x = g_progress_max + 1
		End If
	End Sub
	Public Sub Progressfim()
	End Sub
	''' <summary>
	''' Returns the distinct employee codes that pass the filters, joined by commas, or "-8888" when
	''' no row matches. Both dates default to bc_dt_hoje(). A first character of "0" in p_parm skips
	''' the company condition.
	''' </summary>
	Public Function filtro_para_banco(p_parm, p_dt_ini, p_dt_fim, p_cod_func, p_grupo)
		Dim rr As ADODB.Recordset

		Dim sql, ccusto As String

		Dim x, y, yy, w_ativo As String



		w_ativo = ""
		y = bc_dt_hoje()
		x = y
		If p_dt_ini <> "" Then
			y = p_dt_ini
		End If
		If p_dt_fim <> "" Then
			x = p_dt_fim
		End If
		filtro_para_banco = ""
		If Mid(p_parm, 1, 1) = "2" Then
			yy = "nao usar filtro"
			p_parm = 1
		Else
			yy = ""
		End If

		sql = "         select  distinct f01.tb_funcionario_codigo  "
		sql = sql & "    from  tb_funcionario f01      "
		sql = sql & "   where  f01.tb_funcionario_ativo in (" & g_filtro_para_acesso_ao_banco_de_dados_ativo & ") "
		If Mid(p_parm, 1, 1) <> "0" Then
			sql = sql & "     and  f01.tb_empresa_codigo        in " & Fg_grupo_empresa()
		End If
		' Keeps employees without a termination date or terminated on or after the start date. The
		' admission check is added only when an end date was passed.
		sql = sql & "    and  ( f01.tb_funcionario_dtrecisao is null "
		sql = sql & "           or  f01.tb_funcionario_dtrecisao >= " & f_dtgra(y)
		sql = sql & "          ) "
		If p_dt_fim <> "" Then
			sql = sql & "    and  ( f01.tb_funcionario_dtadmissao is null "
			sql = sql & "           or  f01.tb_funcionario_dtadmissao <= " & f_dtgra(x)
			sql = sql & "          ) "
		End If

		If p_cod_func <> "" Then
			sql = sql & "     and  f01.tb_funcionario_codigo = " & Val(p_cod_func) & " "
		End If
		If p_grupo <> "Todos" And p_grupo <> "" Then
			ccusto = f_ccusto_usuario(p_grupo)
			If ccusto = "" Then
				sql = sql & "   and  f01.tb_ccustog_nome = '" & Replace(p_grupo, "'", "''") & "'"
			Else
				sql = sql & "   and  f01.tb_centrocusto_codigo in (" & ccusto & ")"
			End If
		Else
			If g_ccusto_usuario <> "" Then
				sql = sql & "     and  f01.tb_centrocusto_codigo  in (" & g_ccusto_usuario & ")"
			End If
		End If
		If yy <> "nao usar filtro" Then


			If g_filtro_para_acesso_ao_banco_de_dados_func <> "" Then
				sql = sql & "     and  f01.tb_funcionario_codigo in (" & g_filtro_para_acesso_ao_banco_de_dados_func & ")"
			End If
			If g_filtro_para_acesso_ao_banco_de_dados_ccusto <> "" Then
				sql = sql & "     and  f01.tb_centrocusto_codigo in (" & g_filtro_para_acesso_ao_banco_de_dados_ccusto & ")"
			End If
			If g_filtro_para_acesso_ao_banco_de_dados_grupo <> "" Then
				sql = sql & "     and  f01.tb_centrocusto_codigo in (" & fg_ccusto_do_grupo(g_filtro_para_acesso_ao_banco_de_dados_grupo) & ")"
			End If
			If g_filtro_para_acesso_ao_banco_de_dados_parametro <> "" Then
				sql = sql & "     and  f01.tb_parametro_nome in (" & g_filtro_para_acesso_ao_banco_de_dados_parametro & ")"
			End If
			If g_filtro_para_acesso_ao_banco_de_dados_horario <> "" Then
				sql = sql & "     and  f01.tb_horario in (" & g_filtro_para_acesso_ao_banco_de_dados_horario & ")"
			End If
			If g_filtro_para_acesso_ao_banco_de_dados_faixa <> "" Then
				sql = sql & "     and  f01.tb_funcionario_codigo in (" & g_filtro_para_acesso_ao_banco_de_dados_faixa & ")"
			End If
		End If


		rr = fg_sql(sql, "seleciona func filtro_para_banco")

		yy = ""
		' When no row matches, "-8888" is returned instead of an empty string.
		If rr.EOF Then
			filtro_para_banco = "-8888"
			rr.Close()
			rr = Nothing
			Exit Function
		End If
		Do While Not rr.EOF
			yy = yy & rr.Fields("tb_funcionario_codigo").Value & ","
			rr.MoveNext()
		Loop
		rr.Close()
		rr = Nothing
		' Drops the trailing comma, so codes 10 and 12 give "10,12".
		If yy <> "" Then
			yy = Mid(yy, 1, Len(yy) - 1)
		End If
		filtro_para_banco = yy
	End Function

End Module
