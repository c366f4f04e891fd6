Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Text
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Drawing.Image
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Bitmap
Imports System.Drawing.Graphics
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Threading.Thread
Imports System.Net.Sockets


Partial Module Module1

    Public g_sisfornuvem As String
    Public g_kmx As String

    ''' <summary>
    ''' Created when the module is first touched, so all code reading these globals shares this one
    ''' ADODB connection object.
    ''' </summary>
    Public objConn As New ADODB.Connection
    Public g_serie As String
    ''' <summary>
    ''' A string table indexed 0 to 100 by 0 to 5, giving 101 rows of 6 columns.
    ''' </summary>
    Public g_dados_cliente(100, 5) As String
    Public g_dados_cliente_i As Integer

    Public g_base As String
    Public g_ender_nome_db As String
    Public g_suporte As String
    Public g_abriu_db As String
    Public g_path_aplicacao As String
    Public g_nome_ini As String
    Public g_endereco_ini As String
    Public g_sai As String
    Public g_tecla(100) As String
    Public g_fg_sql As String
    Public g_problema_ver As String
    Public g_problema_endereco As String
    Public g_endereco_manipulacao_ativo As String

    Public g_endereco_manipulacao_usuario As String
    Public g_endereco As String
    Public g_nome_db_cliente As String
    Public g_endereco_arquivo_de_manipulacao As String
    Public g_vbasic_versao As String
    Public g_chama_captura As String
    Public g_chama_classifica As String
    Public g_chama_calcula As String
    Public g_versao_banco As String
    Public g_endereco_windowssysdir As String
    Public g_WindowsSysDir As String
    Public g_string As String
    Public g_simular_usuario As String
    Public g_nome_db As String
    Public g_menu_Height As Long
    Public g_menu_Width As Long
    Public g_passa_parametro As String
    Public xx As Object
    Public g_tela_consulta As String
    Public g_frm_no_ar As String
    Public g_tipo_acesso As String

    Public g_acesso As String
    Public g_empresa As Integer
    Public g_ccusto_usuario As String

    Public g_ccustog_usuario As String
    Public g_usuario_grupo As String

    Public g_font As String
    Public g_msg As String
    Public g_progress As Long
    Public g_progress_max As Long
    Public g_filtro_para_acesso_ao_banco_de_dados_func As String
    Public g_filtro_para_acesso_ao_banco_de_dados_ccusto As String
    Public g_filtro_para_acesso_ao_banco_de_dados_grupo As String
    Public g_filtro_para_acesso_ao_banco_de_dados_parametro As String
    Public g_filtro_para_acesso_ao_banco_de_dados_horario As String
    Public g_filtro_para_acesso_ao_banco_de_dados_ativo As String
    Public g_filtro_para_acesso_ao_banco_de_dados_faixa As String
    Public g_pagina As Long
    Public g_parametro As String
    Public g_serialnumber1 As String
    Public g_versao_complemento As String
    Public g_logotipo As String
    Public g_imagem_pasta_fechada As System.Drawing.Image
    Public g_imagem_pasta_cima As System.Drawing.Image
    Public g_imagem_pasta_click As System.Drawing.Image
    Public g_g_serie_logo_que_entra As String
    Public g_dono As String

    Public g_telawidth_usuario As Long
    Public g_telaheight_usuario As Long
    Public g_telawidth_usu_aumenta As Long
    Public g_telaheight_usu_aumenta As Long
    Public g_oper_envia_mouse_para_usu As String
    Public g_oper_recebe_img_do_usu As String
    Public g_usu_envia_img_para_oper As String
    Public g_usu_recebe_mouse_do_operador As String
    Public g_aumenta_bmp_tela_usuario As String
    Public g_qualidade_img As Double
    Public g_cliente_operador As String
    Public g_erro As String
    Public g_sair As String
    Public g_navegador As String
    Public g_rotina As String
    Public g_usuario As String
    Public g_windows As String
    ''' <summary>
    ''' These hold the value 3, the number the ADO enumerations use for client cursors, optimistic
    ''' locking and static cursors. They are plain Public variables, not constants, so any code can
    ''' reassign them.
    ''' </summary>
    Public adUseClient As Integer = 3
    Public adLockOptimistic As Integer = 3
    Public adOpenStatic As Integer = 3
    Public objrs_select As New ADODB.Recordset
    Public rsdiu As New ADODB.Recordset
    ''' <summary>
    ''' A string table with first index 0 to 5 and second 0 to 100. servidor_acesso reads gt(1, 5)
    ''' and compares it with the text "True" to decide whether to skip the web server.
    ''' </summary>
    Public gt(5, 100) As String
    Public g_lin(100) As String
    ''' <summary>
    ''' This module never assigns these cursor fields, so they stay Nothing until some code sets
    ''' them.
    ''' </summary>
    Public vbDefault As System.Windows.Forms.Cursor
    Public vbHourglass As System.Windows.Forms.Cursor
    Public vbSizePointer As System.Windows.Forms.Cursor
    Public App As New App1
    Public g_ftp_boleto_pasta As String

    Public g_ftp_username As String
    Public g_ftp_password As String
    Public g_ftp_envia_arquivo As String
    Public g_ftp_copiar_arquivo As String
    Public g_ftp_uri As String
    Public g_ftpuser As String
    Public g_ftpsenha As String
    Public g_cont As Long
    Public g_conectado As String
    Public g_enviado As String
    Public g_serialnumber2 As String
    Public g_macaddress As String
    Public g_tb30_codigo As String
    Public g_tempo_limite As String
    Public g_versao As String
    Public g_path As String
    Public g_tb31_usuario As String
    Public g_existe_config_ini As String
    Public g_so_rede_local As String
    Public g_sua_ip_local As String
    Public g_seu_ip_externo As String
    Public g_acessado_ip_local As String
    Public g_acessado_ip_externo As String
    Public g_seu_porta_local As String
    Public g_acessado_porta_remoto As String

    Public g_tb30_aceitar_operador As String
    Public g_site_workpage As String
    Public g_ftp_grava_arquivo_dell As String
    Public g_simula As String
    Public g_command As String
    Public g_envia_banco As String

    ''' <summary>
    ''' These are the ANSI entry points. Pass lpBuffer as a string already filled to nSize
    ''' characters, because the API writes into that buffer and returns the count it copied.
    ''' </summary>
    Public Declare Function GetWindowsDirectory Lib "kernel32.dll" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Sub InitCommonControls Lib "comctl32.dll" ()
    Private Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Long) As Long
    Private Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByVal nSize As Long) As Long
    ''' <summary>
    ''' The result is a bit mask of present drives with bit 0 for A:. For example, 12 (binary 1100)
    ''' means C: and D:.
    ''' </summary>
    Declare Function GetLogicalDrives Lib "kernel32" () As Long
    ' Milliseconds since the system started, as kernel32's GetTickCount gives them.
    Public Function GetTickCount() As Long
        ' Environment.TickCount is a 32-bit Integer that turns negative after about 24.9 days of
        ' uptime. Widening it to Long does not undo that wrap.
        Return Environment.TickCount
    End Function
    ''' <summary>
    ''' Injects system-wide mouse input. dwFlags takes the MOUSEEVENTF_ bits below, which can be
    ''' Or-combined; for example, LEFTDOWN Or LEFTUP gives &amp;H6, a full left click.
    ''' </summary>
    Public Declare Sub mouse_event Lib "user32" (ByVal dwFlags As UInt32, ByVal dx As Int32, ByVal dy As Int32, ByVal dwData As Int32, ByVal dwExtraInfo As UInt32)

    '' For mouse_event ''
    Public MOUSEEVENTF_LEFTDOWN As UInt32 = &H2
    Public MOUSEEVENTF_LEFTUP As UInt32 = &H4
    Public MOUSEEVENTF_RIGHTDOWN As UInt32 = &H8
    Public MOUSEEVENTF_RIGHTUP As UInt32 = &H10
    Public MOUSEEVENTF_WHEEL As UInt32 = &H800
    Public MOUSEEVENTF_HWHEEL As UInt32 = &H1000
    ''' <summary>
    ''' These are window message codes for posting clicks to a window. The two WM_ values are Const,
    ''' while BM_CLICK and the mouse flags above are ordinary variables.
    ''' </summary>
    Public Const WM_LBUTTONDOWN As Integer = &H201
    Public Const WM_LBUTTONUP As Integer = &H202
    Public BM_CLICK As Integer = &HF5
    ''' <summary>
    ''' The attribute binds this to kernel32, so the empty body never runs. The volume serial comes
    ''' back through the ByRef VolumeSerialNumber, and each StringBuilder needs at least the
    ''' capacity passed as its size.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetVolumeInformation")>
    Public Function GetVolumeInformation(ByVal PathName As String,
    ByVal VolumeNameBuffer As StringBuilder, ByVal VolumeNameSize As UInt32,
    ByRef VolumeSerialNumber As UInt32, ByRef MaximumComponentLength As UInt32,
    ByRef FileSystemFlags As UInt32, ByVal FileSystemNameBuffer As StringBuilder,
    ByVal FileSystemNameSize As UInt32) As Boolean
    End Function

    ''' <summary>
    ''' Startup keeps the whole command line in g_command and g_envia_banco, and takes g_usuario
    ''' from what piece returns for position 5 of the "|"-separated command line.
    ''' </summary>
    Sub Main()
        Dim p_tela As String
        p_tela = 1
        g_command = Command()
        g_envia_banco = g_command
        g_usuario = piece(g_command, 5, "|")
        ' Initialisation must come first. A non-empty g_erro after it ends Main before any form is
        ' shown, and the process exits.
        Call sb_seta_variaveis_iniciais()
        If g_erro <> "" Then Exit Sub
        ' Fp_ccusto_usuario runs only when initialisation left g_abriu_db equal to "sim".
        If g_abriu_db = "sim" Then Fp_ccusto_usuario()
        ' The form is chosen by case-sensitive substring tests on the command line.
        ' Application.Run returns only when its form closes. If neither word appears, Main simply
        ' returns.
        If InStr(1, g_command, "proc_midalix", vbBinaryCompare) > 0 Then Application.Run(FEnviarAquivo)
        If InStr(1, g_command, "relogio_rep", vbBinaryCompare) > 0 Then Application.Run(FRelogio)

    End Sub

    ''' <summary>
    ''' Talks to the web server at g_site_workpage and fills connection globals from the reply, with
    ''' p_tipo choosing the request. The parameters are untyped Object, so the comparisons with 5
    ''' and with "4" go through late-bound conversion.
    ''' </summary>
    Sub servidor_acesso(ByVal p_tipo, ByVal p_usuario, ByVal p_operador, ByVal p_rede_local, ByVal p_senha)
        Dim p_value As String
        Dim p_cont As Integer
        Dim p_msg As String

        p_value = ""
        ' This branch runs before any On Error statement, so a download failure here is raised to
        ' the caller instead of showing the message box.
        If p_tipo = 5 Then

            Using client = New System.Net.WebClient()
                p_value = client.DownloadString(g_site_workpage & "/ip.asp")
                ' Only the field piece returns for position 2 of the ip.asp reply is kept.
                g_ftp_grava_arquivo_dell = piece(p_value, 2, "|")
            End Using
        Else
            Dim simula_ip As Boolean = False
            '----------------função de acesso ao servidor web página----------------
            p_value = FAcessoRemotoiw.cbo_id_remoto.Text
            ' From here on, any runtime error, including a failed download or a bad Mid argument,
            ' jumps to the message box at the end.
            On Error GoTo erro_servidor_acesso
            Using client = New System.Net.WebClient()
                p_value = ""
                If p_tipo = "4" Then
                    ' The request packs its fields into the single m query value, joined by "|"
                    ' with a trailing "|".
                    p_value = client.DownloadString(g_site_workpage & "/a.asp?m=" & p_tipo & "|" & p_usuario & "|" & p_operador & "|" & p_rede_local & "|" & "abcd" & "|")
                End If

                '-- descriptograr data valores para gravar na tb30_acesso-- inicio -- 
                If p_tipo = "1" Then
                    ' When gt(1, 5) is "True", type 1 never calls the server. It sets the code and
                    ' addresses directly and exits before the reply parsing.
                    If gt(1, 5) = "True" Then
                        If g_serialnumber2 = "064235520034" Then
                            g_tb30_codigo = "1"
                            g_seu_ip_externo = g_sua_ip_local
                        End If
                        If g_serialnumber2 = "051247400500" Then
                            g_tb30_codigo = "1"
                            g_seu_ip_externo = g_sua_ip_local
                        End If
                        If g_serialnumber2 = "066166239222" Then
                            g_tb30_codigo = "2"
                            g_seu_ip_externo = g_sua_ip_local
                        End If
                        ' This runs after the serial checks, so it overrides the external address
                        ' they set. A true p_rede_local copies the local address; anything else
                        ' uses the fixed address.
                        If p_rede_local = True Then : g_seu_ip_externo = g_sua_ip_local : Else : g_seu_ip_externo = "203.0.113.8" : End If
                        ' The stored form is a status letter, "|", then Date.Now as text, for
                        ' example "S|" followed by the current date and time. The server path
                        ' writes the same format.
                        g_tempo_limite = "S" & "|" & CStr(Date.Now)
                        g_ftp_username = g_ftpuser
                        g_ftp_password = "<ftp-password>"
                        Exit Sub
                    Else
                        ' The server path for type 1 sends the serial, the MAC address and the
                        ' local IP, in that order.
                        p_value = client.DownloadString(g_site_workpage & "/a.asp?m=" & p_tipo & "|" & g_serialnumber2 & "|" & g_macaddress & "|" & g_sua_ip_local & "|")
                    End If
                End If
                '-----conseção ----------
                If p_tipo = "2" Or p_tipo = "3" Then
                    ' With gt(1, 5) set to "True", types 2 and 3 pick g_acessado_ip_local from
                    ' g_serialnumber2 and exit. An unlisted serial leaves the previous address
                    ' untouched.
                    If gt(1, 5) = "True" Then
                        If p_tipo = "2" Then
                            If g_serialnumber2 = "064235520034" Then
                                g_acessado_ip_local = "192.168.0.100"
                            End If
                            If g_serialnumber2 = "051247400500" Then
                                g_acessado_ip_local = "192.168.0.100"
                            End If
                            If g_serialnumber2 = "066166239222" Then
                                g_acessado_ip_local = "192.168.0.101"
                            End If
                            Exit Sub
                        End If

                        If p_tipo = "3" Then
                            If g_serialnumber2 = "051247400500" Then
                                g_acessado_ip_local = "192.168.0.100"
                            End If
                            If g_serialnumber2 = "066166239222" Then
                                g_acessado_ip_local = "192.168.0.101"
                            End If
                            Exit Sub
                        End If
                        g_acessado_ip_local = "192.168.0.100"
                        Exit Sub
                        '-------------------  
                    Else
                        ' Only p_senha is percent-encoded, so a "|" or "&" inside it cannot break
                        ' the field layout or the query string. The other fields are inserted as
                        ' they are.
                        p_value = client.DownloadString(g_site_workpage & "/a.asp?m=" & p_tipo & "|" & p_usuario & "|" & p_operador & "|" & g_versao & "|" & p_rede_local & "|" & Uri.EscapeDataString(p_senha) & "|")
                    End If
                End If

                ' Keeps the text after the first "@@". With no marker, InStr gives 0, so p_cont
                ' becomes 2 and the first character is dropped; for example, "N|x" becomes "|x".
                p_cont = InStr(1, p_value, "@@") + 2
                p_value = Mid(p_value, p_cont, Len(p_value))
                p_cont = Len(p_value)
                For p_cont = Len(p_value) To 1
                    If Mid(p_value, p_cont, 2) = "@@" Then
                        Exit For
                    End If
                Next
                ' When the text has two or more characters, the loop above leaves p_cont equal to
                ' its length. The last two characters are then cut, so "S|1@@" (5 characters)
                ' becomes "S|1".
                If p_cont > 0 Then
                    p_value = Mid(p_value, 1, p_cont - 2)
                End If
                '----------------
                If Mid(p_value, 1, 1) <> "*" Then
                    p_value = descrip(p_value)
                End If

                '-- descriptograr 
                If p_tipo = "1" Then
                    ' The decoded type 1 reply carries a status letter in field 1. Fields 2 to 5
                    ' go into the code, the external IP, the FTP user and the FTP password.
                    g_tb30_codigo = piece(p_value, 2, "|")
                    g_seu_ip_externo = piece(p_value, 3, "|")
                    g_ftp_username = piece(p_value, 4, "|")
                    g_ftp_password = piece(p_value, 5, "|")
                    ' Status N or V clears the accessed address. S stamps g_tempo_limite with S,
                    ' and L or any other letter stamps it with L.
                    If Mid(p_value, 1, 2) = "N|" Or Mid(p_value, 1, 2) = "V|" Then
                        g_acessado_ip_local = ""
                    Else
                        If Mid(p_value, 1, 2) = "S|" Then
                            g_tempo_limite = "S" & "|" & CStr(Date.Now)
                        Else
                            If Mid(p_value, 1, 2) = "L|" Then
                                g_tempo_limite = "L" & "|" & CStr(Date.Now)
                            Else
                                g_tempo_limite = "L" & "|" & CStr(Date.Now)
                            End If
                        End If
                    End If
                End If

                If p_tipo = "2" Then
                    g_sua_ip_local = piece(p_value, 2, "|")
                    g_seu_ip_externo = piece(p_value, 3, "|")
                    g_acessado_ip_local = piece(p_value, 4, "|")
                    g_acessado_ip_externo = piece(p_value, 5, "|")
                End If

                If p_tipo = "3" Then
                    ' The exact texts matter here. "*Aguardando Operador*" clears the address, and
                    ' "*Versão Incompativel*" terminates the whole process through End. Any other
                    ' reply is used as the address itself.
                    If p_value = "*Aguardando Operador*" Then
                        g_acessado_ip_local = ""
                    Else
                        If p_value = "*Versão Incompativel*" Then
                            End
                        Else
                            g_acessado_ip_local = p_value
                        End If
                    End If
                End If

                If p_tipo = "4" Then
                    ' The type 4 reply is stored as received, after the marker trimming and any
                    ' decoding.
                    g_tb30_aceitar_operador = p_value
                End If
                '-- fim

            End Using
            ' Leaving here keeps a successful request from falling through into the error message.
            Exit Sub
' Globals assigned before the failing statement keep their new values. Those not yet reached keep
' their old ones.
erro_servidor_acesso:
            p_msg = "Desculpe, no momento não é possivel o Acesso a Internet" & Chr(13) & Chr(13)
            p_msg = p_msg & "Motivo: O Servidor de Acesso não está ativo." & Chr(13) & Chr(13)
            p_msg = p_msg & "Para Acesso a Internet Tente mais tarde!" & Chr(13) & Chr(13)
            p_msg = p_msg & "Acesso Disponivel somente Rede Local!" & Chr(13) & Chr(13)
            ' Err still describes the failure here, so its number and text end the message shown
            ' to the user.
            p_msg = p_msg & "Erro: " & Err.Number & " - " & Err.Description
            MsgBox(p_msg)
        End If
        '---------------------------------
        Exit Sub

    End Sub

    ''' <summary>
    ''' Undoes a character shift. Five passes each add to or subtract from every character code, for
    ''' a net change of -36; for example, "e" (101) becomes "A" (65). With no declared return type,
    ''' the result is an Object.
    ''' </summary>
    Private Function descrip(ByVal p_sx)
        On Error GoTo erro_descrip
        Dim p_sy1 As String
        Dim p_sy2 As String
        Dim p_sy3 As String
        Dim p_sy4 As String
        Dim p_sy5 As String
        Dim p_i As Integer
        Dim x As Integer
        x = 0
        p_sy1 = ""
        p_sy2 = ""
        p_sy3 = ""
        p_sy4 = ""
        p_sy5 = ""

        ' The counter only orders the passes. Each If matches one value of x, so pass n always
        ' reads the full output of pass n-1.
        For x = 1 To 5
            If x = 1 Then
                For p_i = 1 To Len(p_sx)
                    p_sy1 = p_sy1 & Chr(Asc(Mid(p_sx, p_i, 1)) - 5)
                Next
            End If

            If x = 2 Then
                For p_i = 1 To Len(p_sy1)
                    p_sy2 = p_sy2 & Chr(Asc(Mid(p_sy1, p_i, 1)) + 1)
                Next
            End If

            If x = 3 Then
                For p_i = 1 To Len(p_sy2)
                    p_sy3 = p_sy3 & Chr(Asc(Mid(p_sy2, p_i, 1)) - 20)
                Next
            End If

            If x = 4 Then
                For p_i = 1 To Len(p_sy3)
                    p_sy4 = p_sy4 & Chr(Asc(Mid(p_sy3, p_i, 1)) + 3)
                Next
            End If

            If x = 5 Then
                For p_i = 1 To Len(p_sy4)
                    ' This last pass completes the net shift. Its output, p_sy5, is what the
                    ' function returns.
                    p_sy5 = p_sy5 & Chr(Asc(Mid(p_sy4, p_i, 1)) - 15)
                Next
            End If
        Next

        descrip = p_sy5

        Exit Function
' The handler only turns error trapping off. descrip was never assigned, so the caller gets
' Nothing back.
erro_descrip:
        On Error GoTo 0

    End Function

End Module
