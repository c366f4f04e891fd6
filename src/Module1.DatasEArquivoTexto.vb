' Formats dates to fixed patterns, identifies the current user and machine, and moves text files
' to and from the shared array t. Fg_rec_strg maps a pattern name to a Format string and inserts
' the culture's date separator. GetSerialNumber derives an identifier from drive C's volume
' serial, with GetSerialNumber1 as a fallback. Arq_ler_grava_arquivo_texto fills t when reading
' and prints t when writing, so a write expects t to end with the "eof" marker that a read leaves.
Imports System.IO

Partial Module Module1

	''' <summary>
	''' Line buffer shared by both modes of Arq_ler_grava_arquivo_texto; a read resizes it to 101
	''' entries and ends the data with "eof".
	''' </summary>
	Public t As Object()


	'----------------------------------------------------------------
	'-------------- função para formatar datas ---------------------
	'----------------------------------------------------------------
	Function Fg_rec_strg(ByVal p_var As Object, ByVal p_tipo As Object) As String
		On Error GoTo erro
		Dim result As String = ""
		Dim p_data As String
		Dim k As Integer
		Dim sep As String = ""
		' An empty value after f_Null returns an empty string without formatting.
		p_data = f_Null(p_var)
		If p_data = "" Then
			Fg_rec_strg = ""
			Exit Function
		End If
		' Patterns without "/", "-" or "." go straight to Format, skipping the separator handling
		' below. Without ":" an "m" is the month, as in "mmm" or "yymm".
		If InStr(1, p_tipo, "/") = 0 AndAlso InStr(1, p_tipo, "-") = 0 AndAlso InStr(1, p_tipo, ".") = 0 Then
			If InStr(1, p_tipo, ":") = 0 Then p_tipo = Replace(p_tipo, "m", "M")
			Fg_rec_strg = Format(CDate(p_data), p_tipo)
			Exit Function
		End If

		Dim str As String
		' The first non-digit in today's date, formatted with the culture's separator, becomes
		' sep; if dates print with dots, "dd/MM/yy" yields day.month.year.
		str = Format(Date.Now, "dd/MM/yyyy")
		For k = 1 To Len(str)
			If Not IsNumeric(Mid(str, k, 1)) Then
				sep = Mid(str, k, 1)
				Exit For
			End If
		Next k
		' Dashes and dots become "/" so CDate reads "a-b-c" and "a.b.c" the same as "a/b/c".
		p_data = Replace(p_data, "-", "/")
		p_data = Replace(p_data, ".", "/")
		If LCase(p_tipo) = LCase("dd/MM/yyyy") Then
			Fg_rec_strg = Format(CDate(p_data), "dd" & sep & "MM" & sep & "yyyy")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("dd/MM/yyyy HH:mm") Then
			Fg_rec_strg = Format(CDate(p_data), "dd" & sep & "MM" & sep & "yyyy HH:mm")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("dd/MM/yyyy HH:mm:ss") Then
			Fg_rec_strg = Format(CDate(p_data), "dd" & sep & "MM" & sep & "yyyy HH:mm:ss")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("yyyy/mm/dd HH:mm:ss") Then
			' The output has no separators: year, month, day, an underscore, then hours, minutes
			' and seconds.
			Fg_rec_strg = Format(CDate(p_data), "yyyyMMdd_HHmmss")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("dd/MM/yy ddd") Then
			Fg_rec_strg = Format(CDate(p_data), "dd" & sep & "MM" & sep & "yy ddd")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("dd/MM/yy HH:mm") Then
			Fg_rec_strg = Format(CDate(p_data), "dd" & sep & "MM" & sep & "yy HH:mm")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("dd/MM/yy HH:mm:ss") Then
			Fg_rec_strg = Format(CDate(p_data), "dd" & sep & "MM" & sep & "yy HH:mm:ss")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("dd/MM/yy") Then
			Fg_rec_strg = Format(CDate(p_data), "dd" & sep & "MM" & sep & "yy")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("dd/MM HH:mm:ss") Then
			Fg_rec_strg = Format(CDate(p_data), "dd" & sep & "MM HH:mm:ss")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("dd/MM") Then
			Fg_rec_strg = Format(CDate(p_data), "dd" & sep & "MM")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("MM/yyyy") Then
			Fg_rec_strg = Format(CDate(p_data), "MM" & sep & "yyyy")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("yyyy-MM-dd") Then
			Fg_rec_strg = Format(CDate(p_data), "yyyy-MM-dd")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("HH:mm:ss") Then
			Fg_rec_strg = Format(CDate(p_data), "HH:mm:ss")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("HH:mm") Then
			Fg_rec_strg = Format(CDate(p_data), "HH:mm")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("mmm") Then
			Fg_rec_strg = Format(CDate(p_data), "MMM")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("MMMM") Then
			Fg_rec_strg = Format(CDate(p_data), "MMMM")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("yy") Then
			Fg_rec_strg = Format(CDate(p_data), "yy")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("yymm") Then
			Fg_rec_strg = Format(CDate(p_data), "yyMM")
			Exit Function
		ElseIf LCase(p_tipo) = LCase("yyyy") Then
			Fg_rec_strg = Format(CDate(p_data), "yyyy")
			Exit Function
		End If

' Reached by any run-time error, such as a value CDate cannot parse, and by a separated pattern
' matching no branch; both show a message and return an empty string.
erro:
		MsgBox("Atenção erro na funcao Fg_rec_strg parâmetros : " & p_var & "  " & p_tipo)
		Fg_rec_strg = result
	End Function

	Function fp_form_active()
		On Error GoTo erro

		If g_rotina <> "" Then
			' When g_rotina is empty the result stays unset; an error such as having no active
			' form returns an empty string.
			fp_form_active = Form.ActiveForm.Text & " : "
		End If
		On Error GoTo 0
		Exit Function
erro:
		fp_form_active = ""
	End Function

	Public Function GetUser() As String
		GetUser = Environment.UserName
	End Function

	Public Function GetSerialNumber()
		Dim D As Integer = 0
		Dim drv As Long = 0
		Dim s As String = ""
		Dim serialn As Object

		' drv is a bitmask in which bit D stands for letter Chr(D + 65); D = 2 tests 2 ^ 2 = 4,
		' drive C.
		drv = GetLogicalDrives ' Assign value to drv and get drive list.

		D = 2

		If (drv And 2 ^ D) > 0 Then
			s = Chr(D + 65) & ":\"
			' Display active drives with volume label and serial number.
			serialn = GetVolumeSerial(s)

			' A serial of "0" falls back to GetSerialNumber1; three specific serials are then
			' remapped to fixed values.
			If serialn = "0" Then
				serialn = GetSerialNumber1()
			End If

			If serialn = "1694368700" Then
				serialn = "-199895423"
			End If

			If serialn = "2492602620" Then
				serialn = "-1802364676"
			End If

			If serialn = "2699687117" Then
				serialn = "1234"
			End If

			' When piece 9 of g_simular_usuario is "**1", piece 6 overrides the serial.
			If piece(g_simular_usuario, 9, "|") = "**1" Then
				serialn = piece(g_simular_usuario, 6, "|")
			End If

		Else
			' Without drive C a fixed value is returned.
			serialn = "9172532"
		End If
		Return serialn
	End Function

	Public Function GetSerialNumber1()

		' On one fixed calendar day a constant is returned; otherwise g_string is returned and
		' kept in g_serialnumber1.
		If Format(Date.Now, "dd/MM/yyyy") = "14/05/2009" Then
			GetSerialNumber1 = "1893512602" 'p/ instalar nova maquina do admin
		Else
			GetSerialNumber1 = g_string
			g_serialnumber1 = GetSerialNumber1
		End If
	End Function


	Sub Arq_ler_grava_arquivo_texto(ByVal p_arquivo As Object, ByVal p_funcao As Object)
		Dim linha As String
		Dim file As Integer
		Dim i As Integer

		If p_funcao = "ler" Then
			' The loop stops once contador passes 90, so at most t(0) to t(90) are filled and
			' t(91) is free for the marker.
			ReDim t(100)
			' Obtém o próximo número de arquivo disponível.
			file = FreeFile()

			' Abre o arquivo para entrada.
			FileOpen(file, p_arquivo, OpenMode.Input)
			Dim contador As Integer = 0
			' Percorre o arquivo linha a linha, guardando cada linha no vetor.
			Do While Not (EOF(file))
				linha = LineInput(file)
				t(contador) = linha
				contador = contador + 1
				If contador > 90 Then
					Exit Do
				End If
			Loop

			t(contador) = "eof"

			' Libera o próximo número de arquivo.
			FileClose(file)

			'----------------------- grava arquivo txt -----------------------

		ElseIf p_funcao = "gravar" Then

			' Guarda o próximo arquivo.
			file = FreeFile()

			' Abre o arquivo para escrita.
			FileOpen(file, p_arquivo, OpenMode.Output)
			i = 0
			' Stops at "eof" or after 91 lines, matching the read limit; t must already be
			' allocated.
			Do While t(i) <> "eof"
				' Salva o texto em uma linha.
				PrintLine(file, t(i))
				i = i + 1
				If i > 90 Then
					Exit Do
				End If
			Loop

			' Fecha o arquivo.
			FileClose(file)
		Else

		End If
	End Sub
End Module
