' Helper routines shared by the program's forms: field splitting and null-to-text conversion, a
' twelve-character machine code built from hardware data, Windows version detection, message
' boxes, and loading and saving config.ini through the two-column table gt. Much of the state
' lives in module-level globals. GetWinPlatform sets g_windows, which steers f_send.
' Get_SerialNumber caches its result in g_serialnumber2 and g_macaddress, and ProcG_Msg clears
' g_erro once shown. piece underlies both the config parser and the version parsing. config_ini(0)
' fills gt from disk and config_ini(1) writes gt back, so edits made to gt between the two calls
' are what get saved.
Imports System
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Management
Imports Microsoft.Win32
Imports System.Security.Cryptography

Partial Module Module1
#Region "Declaracao de Variaveis Globais"
#End Region
    ''' <summary>
    ''' Sends keystrokes. When g_windows is "Windows 8" it goes through the WScript.Shell COM
    ''' object, and a nonzero p_aplicacao makes it activate a window by title instead of typing.
    ''' Every other value of g_windows uses the Windows Forms SendKeys.Send.
    ''' </summary>
    Sub f_send(ByVal p_parm As Object, ByVal p_aplicacao As Object)
        Dim WshShell
        Dim app_descricao As String = ""
        If g_windows = "Windows 8" Then
            If p_aplicacao <> 0 Then
                WshShell = CreateObject("WScript.Shell")
                WshShell.AppActivate(app_descricao)
            Else
                CreateObject("WScript.Shell").SendKeys(p_parm)
            End If
        Else
            SendKeys.Send(p_parm)
        End If
    End Sub
#Region "Module"
    ''' <summary>
    ''' Returns the ii-th field (1-based) of x split on separa. Empty input, or a field past the
    ''' end, gives "". Example: piece("a|b|c", 2) appends a trailing "|" to get "a|b|c|", the loop
    ''' moves i to 3, and Mid takes the text up to the next "|" at 4, giving "b". For piece("a|b",
    ''' 5) the loop stops early at i=5 with no separator left, so Mid returns "".
    ''' </summary>
    Public Function piece(ByVal x As String, ByVal ii As Integer, Optional ByVal separa As String = "|") As Object
        Dim s_separador_acrescentado As String = ""
        Dim i, j As Integer
        Dim contador As Long
        Dim s_resultado As String
        s_resultado = x
        If s_resultado = "" Then
            piece = ""
            Exit Function
        End If
        ' With no separator at all, the whole string counts as field 1 and every other field is
        ' empty.
        If InStr(1, s_resultado, separa) = 0 Then
            If ii = 1 Then
                piece = s_resultado
                Exit Function
            Else
                piece = ""
                Exit Function
            End If
        End If
        ' A trailing separator makes the last field end the same way as the others, so the
        ' InStr-based cuts below work uniformly.
        If Mid$(s_resultado, Len(s_resultado), Len(separa)) <> separa Then
            s_resultado = s_resultado + separa 'caso o separador não seja o ultimo caracter
            s_separador_acrescentado = "sim"
        End If
        If ii = 1 Then
            piece = Mid$(s_resultado, 1, InStr(1, s_resultado, separa) - 1)
            Exit Function
        End If
        i = 1
        ' Each pass jumps i just past the next separator. The loop stops once no separator
        ' follows, which leaves i at the start of the last field.
        For contador = 0 To Val(ii) - 2
            i = InStr(i, s_resultado, separa) + Len(separa)
            If i = 1 Then Exit For
            If InStr(i, s_resultado, separa) = 0 Then Exit For
        Next
        If i = 1 Then piece = "" : Exit Function
        If InStr(i, s_resultado, separa) = 0 Then
            piece = Mid$(s_resultado, i, Len(s_resultado))
        Else
            piece = Mid$(s_resultado, i, InStr(i, s_resultado, separa) - i)
        End If
        If InStr(1, s_resultado, separa) = 0 Then
            If s_separador_acrescentado = "sim" And piece <> "" Then
                piece = Mid$(piece, 1, Len(piece) - Len(separa) + 1)
            End If
        End If
    End Function
    ''' <summary>
    ''' Turns DBNull into "" and anything else into its string form through implicit conversion.
    ''' This lets callers test database and WMI values with a plain comparison to "".
    ''' </summary>
    Public Function f_Null(ByVal var) As String
        If IsDBNull(var) Then
            f_Null = "" : Exit Function
        Else
            If var Is DBNull.Value Then
                f_Null = "" : Exit Function
            Else
                f_Null = var : Exit Function
            End If
        End If
    End Function
    ''' <summary>
    ''' Reduces a loose flag to 0 or 1: null, empty, "0", "False" and "Falso" give 0, and any other
    ''' text, such as "True" or "S", gives 1.
    ''' </summary>
    Public Function fg_chk_value(ByVal s_value)
        If f_Null(s_value) = "" Then fg_chk_value = 0 : Exit Function
        Select Case CStr(s_value)
            Case "0", "False", "Falso", ""
                fg_chk_value = 0
            Case Else
                fg_chk_value = 1
        End Select
    End Function
#End Region
#Region "Serial - WinMGMT"
    ''' <summary>
    ''' Builds a 12-digit machine code: the last 4 characters of the processor id, one check value
    ''' each from the computer model and the baseboard product, and the last 6 characters of a
    ''' network MAC address. Hex letters A to F become digits 0 to 5. The result is cached in
    ''' g_serialnumber2, so only the first call queries WMI.
    ''' </summary>
    Public Function Get_SerialNumber() As String
        'Declarations
        Dim item As Object
        Dim items As Object
        Dim wmi As Object
        Dim s_serial As String
        Dim str As String = ""
        Dim char_name As String
        Dim int_letra, int_let, char_letra As Integer
        On Error GoTo erro
        If g_serialnumber2 <> "" Then
            Return g_serialnumber2
            Exit Function
        End If
        wmi = GetObject("WinMgmts:")
        items = wmi.ExecQuery("SELECT processorid FROM Win32_Processor")
        For Each item In items
            str = item.processorid
        Next
        ' Mid from Len-3 keeps the last four characters of the processor id. When several
        ' processors are listed, the last one read is used.
        g_serialnumber2 = Mid(str, Len(str) - 3, Len(str))
        int_let = 0
        s_serial = ""
        items = wmi.ExecQuery("SELECT Model FROM Win32_ComputerSystem")
        For Each item In items
            s_serial = item.Model
        Next
        For int_letra = 1 To Len(Mid(s_serial, 1, 25))
            int_let = int_let + Asc(Mid(s_serial, int_letra, 1))
        Next
        ' The sum of the character codes of the first 25 characters, taken mod 11, is a value from
        ' 0 to 10. A result of 10 adds two characters instead of one, which the length check
        ' further down absorbs.
        int_let = Int(int_let Mod 11)
        g_serialnumber2 = g_serialnumber2 & CStr(int_let)
        'marca_mb
        int_let = 0
        items = wmi.ExecQuery("SELECT Product FROM Win32_BaseBoard")
        For Each item In items
            s_serial = item.Product
        Next
        For int_letra = 1 To Len(Mid(s_serial, 1, 25))
            int_let = int_let + Asc(Mid(s_serial, int_letra, 1))
        Next
        int_let = Int(int_let Mod 11)
        g_serialnumber2 = g_serialnumber2 & CStr(int_let)
        'Mac Address
        str = ""
        items = wmi.ExecQuery("SELECT * FROM Win32_NetworkAdapter")
        ' Keeps the MAC of the last adapter that has both a MAC address and a connection id.
        For Each item In items
            If f_Null(item.MACAddress) <> "" Then
                If f_Null(item.NetConnectionID) <> "" Then
                    str = item.MACAddress
                End If
            End If
        Next
        str = Replace(str, ":", "")
        g_macaddress = str
        If Len(str) > 5 Then
            ' A MAC ending in six zeros is replaced by "123456" followed by the C: volume serial,
            ' so the last six characters still differ between machines.
            If Mid(str, Len(str) - 5, Len(str)) = "000000" Then
                str = "123456" & GetVolumeSerial("C:\")
                str = Replace(str, "-", "")
            End If
        End If
        ' When the cleaned MAC string has fewer than six characters, Mid gets a start below 1 and
        ' raises, which sends control to the erro handler.
        g_serialnumber2 = g_serialnumber2 & Mid(str, Len(str) - 5, Len(str))
        g_serialnumber2 = Replace(g_serialnumber2, "A", "0")
        g_serialnumber2 = Replace(g_serialnumber2, "B", "1")
        g_serialnumber2 = Replace(g_serialnumber2, "C", "2")
        g_serialnumber2 = Replace(g_serialnumber2, "D", "3")
        g_serialnumber2 = Replace(g_serialnumber2, "E", "4")
        g_serialnumber2 = Replace(g_serialnumber2, "F", "5")
        ' Example: 4 + 1 + 1 + 6 characters give 12. If a check value was 10, giving 13
        ' characters, the volume serial is appended and the result is cut to the first 12.
        If Len(g_serialnumber2) <> 12 Then
            g_serialnumber2 = g_serialnumber2 & GetVolumeSerial("C:\")
            g_serialnumber2 = Replace(g_serialnumber2, "-", "")
            g_serialnumber2 = Mid(g_serialnumber2, 1, 12)
        End If
        ' A non-empty g_simula overrides the computed code with its third "|" field and sets a
        ' fixed MAC value.
        If g_simula <> "" Then
            g_serialnumber2 = piece(g_simula, 3, "|")
            g_macaddress = "0A1B2C3D4E5F"
        End If
        Return g_serialnumber2
' On any error, whatever was built so far is padded with the C: volume serial, cut to 12
' characters and has its hex letters mapped to digits, so g_serialnumber2 still holds a code.
erro:
        On Error GoTo 0
        g_serialnumber2 = g_serialnumber2 & GetVolumeSerial("C:\")
        g_serialnumber2 = Replace(g_serialnumber2, "-", "")
        g_serialnumber2 = Mid(g_serialnumber2, 1, 12)
        g_serialnumber2 = Replace(g_serialnumber2, "A", "0")
        g_serialnumber2 = Replace(g_serialnumber2, "B", "1")
        g_serialnumber2 = Replace(g_serialnumber2, "C", "2")
        g_serialnumber2 = Replace(g_serialnumber2, "D", "3")
        g_serialnumber2 = Replace(g_serialnumber2, "E", "4")
        g_serialnumber2 = Replace(g_serialnumber2, "F", "5")
    End Function

    ''' <summary>
    ''' Returns the volume serial number of the given root path as a decimal string. The success
    ''' flag is ignored, so a failed call yields "0".
    ''' </summary>
    Function GetVolumeSerial(ByVal strDrive As String) As String

        Dim serNum As UInteger
        Dim maxCompLen As UInteger
        Dim VolFlags As UInteger
        Dim VolNameBuff As New StringBuilder(256)
        Dim VolSerialBuff As New StringBuilder(256)
        Dim retVal As Boolean

        retVal = GetVolumeInformation(strDrive, VolNameBuff, Convert.ToUInt32(VolNameBuff.Capacity), serNum, maxCompLen, VolFlags, VolSerialBuff, Convert.ToUInt32(VolSerialBuff.Capacity))
        GetVolumeSerial = serNum.ToString

    End Function
#End Region
#Region "sistema operacional"
    ''' <summary>
    ''' Always returns 0. Its real effect is to set g_windows from getVersion, and the first
    ''' assignment is overwritten right away.
    ''' </summary>
    Public Function GetWinPlatform() As Long
        GetWinPlatform = 0
        g_windows = "vista ou win7"
        g_windows = getVersion()
    End Function
    ''' <summary>
    ''' Recognises only NT 6.x versions by splitting VersionString on dots. For example, "Microsoft
    ''' Windows NT 6.1.7601 Service Pack 1" gives "Microsoft Windows NT 6" as field 1 and "7601 …"
    ''' as field 3, and the leading "7" selects "Windows 7" while "6" selects Vista. Everything else
    ''' returns "".
    ''' </summary>
    Function getVersion() As String
        Dim FullVersion, FullVersion2, FullVersion3 As String
        Dim Version As String = ""
        ' Platform 2 is PlatformID.Win32NT.
        If Environment.OSVersion.Platform = "2" Then
            FullVersion2 = Environment.OSVersion.VersionString
            If piece(FullVersion2, 1, ".") = "Microsoft Windows NT 6" Then
                If Mid(piece(FullVersion2, 3, "."), 1, 1) = "6" Then
                    Version = "Windows Vista"
                End If
                If Mid(piece(FullVersion2, 3, "."), 1, 1) = "7" Then
                    Version = "Windows 7"
                End If
            End If
        End If
        getVersion = Version
    End Function
#End Region
    Public Function PrevInstance() As Boolean
        ' UBound greater than 0 means at least two processes share this process's name, the
        ' current one included.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            PrevInstance = True
        Else
            PrevInstance = False
        End If
    End Function
    Function ComputerName() As String
        Dim i As Long
        Dim szName As String
        i = 0
        ComputerName = ""
        szName = Space$(255)
        ComputerName = Environment.MachineName
    End Function
    ''' <summary>
    ''' Changes the cursor only when g_frm_no_ar is set and an active form with a name exists.
    ''' </summary>
    Public Sub Sg_MousePointer_modulo(ByVal p_pointer As Cursor)
        If g_frm_no_ar <> "" Then
            If Not Form.ActiveForm Is Nothing AndAlso f_Null(Form.ActiveForm.Name) <> "" Then
                Form.ActiveForm.Cursor = p_pointer
            End If
        End If
        If p_pointer Is vbDefault Then Exit Sub
        If p_pointer Is vbSizePointer Then Exit Sub
        If p_pointer Is vbHourglass Then Exit Sub
    End Sub
    ''' <summary>
    ''' Shows an informational or critical message box titled after the active form. During the
    ''' "compactar-abrir" routine it shows g_erro instead of msg.
    ''' </summary>
    Public Sub ProcG_Msg(ByVal msg As String)
        Dim s_titulo_msg As String = ""
        Dim s_texto_msgs As String
        s_titulo_msg = ""
        ' msg_proc has an empty body, so this call and the later one have no effect.
        msg_proc(1, "")
        If g_rotina = "compactar-abrir" Then
            s_texto_msgs = MsgBox(g_erro, vbInformation, "abrir banco de dados")
            Exit Sub
        End If
        msg_proc(1, "")
        s_texto_msgs = ""
        ' Prefixes the message with the user name and "! " unless the user is "sisoper" or no user
        ' is set.
        If g_usuario <> "sisoper" Then
            If g_usuario <> "" Then
                s_texto_msgs = g_usuario & "! "
            End If
        End If
        ' Reading Form.ActiveForm may fail when no form is active, so errors are ignored here and
        ' the title falls back to the fixed default.
        On Error Resume Next
        If f_Null(Form.ActiveForm) <> "" Then
            s_titulo_msg = Form.ActiveForm.Text
        End If
        On Error GoTo 0
        If s_titulo_msg = "" Then s_titulo_msg = "Mirotro"
        ' A message starting with "Atenção!" gets the critical icon and any other gets the
        ' information icon.
        If Mid(msg, 1, 8) = "Atenção!" Then
            s_texto_msgs = MsgBox(s_texto_msgs & msg, vbCritical, s_titulo_msg)
        Else
            s_texto_msgs = MsgBox(s_texto_msgs & msg, vbInformation, s_titulo_msg)
        End If
        g_erro = ""
    End Sub
    ''' <summary>
    ''' Asks whether to continue after an error. No sets g_erro to "*sair*" and then ends the whole
    ''' process at once, so no cleanup code runs after that.
    ''' </summary>
    Public Sub ProcG_Msg_Erro(ByVal codL_Error As String, ByVal cd_err As String, ByVal ds_err As String)
        Call Sg_MousePointer_modulo(vbDefault)

        If MsgBox("Ocorreu um erro [" & cd_err & "]: " & ds_err & Chr(13) & _
           " Deseja continuar executando a Aplicação ?", vbYesNo) = vbYes Then
        Else
            g_erro = "*sair*"
            End
        End If
    End Sub
    ''' <summary>
    ''' Returns the Yes, No or Cancel result of the prompt, prefixed with the user name except for
    ''' "sisoper".
    ''' </summary>
    Public Function FuncG_Msg(ByVal msg As String) As Integer
        On Error Resume Next
        Dim s_titulo_msg As String = ""
        Dim strUsuario As String
        On Error GoTo 0
        If s_titulo_msg = "" Then s_titulo_msg = "Mirotro"
        strUsuario = ""
        If g_usuario <> "sisoper" Then
            strUsuario = g_usuario & ", "
        End If
        FuncG_Msg = MsgBox(strUsuario & msg, vbYesNoCancel + vbQuestion, s_titulo_msg)
    End Function
    Public Sub msg_proc(ByVal p1, ByVal p2)
    End Sub
#Region "Configuração Programa Ini"
    ''' <summary>
    ''' In mode 0, loads config.ini into gt: lines under [Usuario] go into column 0 and lines under
    ''' [Parametros] into column 1, each followed by an empty row as the end marker. In mode 1,
    ''' writes gt back in the same layout, ending with "[FIM]".
    ''' </summary>
    Public Sub config_ini(ByVal p_tipo)
        '"p_tipo=0 montagem de gt
        '"p_tipo=1 gravacao do ini
        Dim strconfig_ini, campos As String
        Dim pos, linha, coluna As Integer
        strconfig_ini = ""
        If p_tipo = 0 Then
            g_existe_config_ini = ""
            If Dir(g_path + "config.ini") <> "" Then
                strconfig_ini = My.Computer.FileSystem.ReadAllText(g_path + "config.ini")
                g_existe_config_ini = "sim"
            End If
            If strconfig_ini = "" Then
                Exit Sub
            End If
            Dim inc_param, param As String
            inc_param = ""
            pos = 1
            linha = 0
            ' Reading runs until a line equal to "[FIM]" or past the file's last line. Lines
            ' before the first section header are ignored.
            While piece(strconfig_ini, pos, Chr(13) & Chr(10)) <> "[FIM]" And pos <= UBound(Split(strconfig_ini, Chr(13) & Chr(10))) + 1
                param = piece(strconfig_ini, pos, Chr(13) & Chr(10))
                ' A section header resets linha so that its lines fill its column from row 0. pos
                ' moves past the header so the line after it is stored at once.
                If Mid(param, 1, 1) = "[" Then
                    inc_param = piece(strconfig_ini, pos, Chr(13) & Chr(10))
                    pos = pos + 1
                    param = piece(strconfig_ini, pos, Chr(13) & Chr(10))
                    linha = 0
                End If
                If inc_param = "[Usuario]" Then
                    gt(0, linha) = param
                    gt(0, linha + 1) = ""
                End If
                If inc_param = "[Parametros]" Then
                    gt(1, linha) = param
                    gt(1, linha + 1) = ""
                End If
                linha = linha + 1
                pos = pos + 1
            End While
        End If
        ' If the tenth parameter row is filled, the sub returns here, so mode 1 writes nothing.
        If gt(1, 9) <> "" Then Exit Sub
        If p_tipo = 1 Then
            strconfig_ini = ""
            pos = 0
            For coluna = 0 To 1
                linha = 0
                Do
                    ' When writing, a row holding "*" ends a column. The section header is written
                    ' only before that column's first row.
                    If gt(coluna, linha) = "*" Then Exit Do
                    If coluna = 0 Then
                        If gt(0, coluna) = "" Then Exit Do
                    End If
                    If linha = 0 Then
                        If coluna = 0 Then
                            strconfig_ini = strconfig_ini & "[Usuario]" & Chr(13) & Chr(10)
                        End If
                        If coluna = 1 Then
                            strconfig_ini = strconfig_ini & "[Parametros]" & Chr(13) & Chr(10)
                        End If
                    End If
                    strconfig_ini = strconfig_ini & gt(coluna, linha) & Chr(13) & Chr(10)
                    linha = linha + 1
                Loop
            Next
            strconfig_ini = strconfig_ini & "[FIM]" & Chr(13) & Chr(10)
            ' False overwrites the file instead of appending to it.
            My.Computer.FileSystem.WriteAllText(g_path & "config.ini", strconfig_ini, False)
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Adds the id typed in the FAcessoRemotoiw combo to column 0 of gt if it is not already there.
    ''' It then makes one pass over adjacent pairs, swapping a pair when the first word sorts after
    ''' the second.
    ''' </summary>
    Private Sub acerta_id_remoto()
        Dim LinTeste As Long
        Dim ColTeste, tamanho1, tamanho2, LaçoLinha, LaçoCol As Integer
        Dim palavra1, palavra2, Str, id_remoto As String
        Str = ""
        id_remoto = FAcessoRemotoiw.cbo_id_remoto.Text
        'procura id_remoto
        LaçoLinha = 0
        Do While gt(0, LaçoLinha) <> ""
            If gt(0, LaçoLinha) = id_remoto Then
                Str = "nao"
            End If
            LaçoLinha = LaçoLinha + 1
        Loop
        If Str = "" Then
            gt(0, LaçoLinha) = id_remoto
        End If
        'organiza id_remoto
        LaçoLinha = 0
        Do While gt(0, LaçoLinha) <> ""
            'testa id remoto
            LinTeste = CLng(Val(gt(0, LaçoLinha)))
            ' Val reads any leading number, and Replace removes that number's text. For example,
            ' "12 casa" compares as "casa".
            palavra1 = Trim(Replace$(gt(0, LaçoLinha), CStr(LinTeste), ""))
            LinTeste = CLng(Val(gt(0, LaçoLinha + 1)))
            palavra2 = Trim(Replace$(gt(0, LaçoLinha + 1), CStr(LinTeste), ""))
            tamanho1 = Len(palavra1)
            LaçoCol = 1
            Do While LaçoCol <= tamanho1
                ' Running out of characters in either word ends the comparison without a swap,
                ' which also stops the pass at the empty row after the last id.
                If Mid(palavra1, LaçoCol, 1) = "" Or Mid(palavra2, LaçoCol, 1) = "" Then
                    Exit Do
                End If
                If Asc(Mid(palavra1, LaçoCol, 1)) < Asc(Mid(palavra2, LaçoCol, 1)) Then
                    Exit Do
                End If
                ' Example: "beta" followed by "alfa" have 'b' > 'a', so they swap. One pass moves
                ' the greatest word toward the end, but it does not fully sort the list.
                If Asc(Mid(palavra1, LaçoCol, 1)) > Asc(Mid(palavra2, LaçoCol, 1)) Then
                    Str = gt(0, LaçoLinha + 1)
                    gt(0, LaçoLinha + 1) = gt(0, LaçoLinha)
                    gt(0, LaçoLinha) = Str
                    Exit Do
                End If
                LaçoCol = LaçoCol + 1
            Loop
            LaçoLinha = LaçoLinha + 1
        Loop
    End Sub
End Module
