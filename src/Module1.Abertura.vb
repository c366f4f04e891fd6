Imports ADODB
Imports System.Drawing

Partial Module Module1
    Public g_site_midalix As String
    Public g_smtp_host As String
    Public g_email_suporte As String

    'conectar com banco

    ''' <summary>
    ''' Sets module-wide state at startup. The database opens only when g_command carries one of the
    ''' two markers tested below. Both blocks share g_abriu_db, so a command holding both markers
    ''' opens the database once.
    ''' </summary>
    Sub sb_seta_variaveis_iniciais()
        Dim theScreen As Screen = Screen.AllScreens(0)

        Dim p_fechar As String
        Dim rst As Recordset
        Dim strSQL As String

        g_endereco_windowssysdir = GetWindowsSysDir()
        g_WindowsSysDir = piece(g_endereco_windowssysdir, 1, "\")
        g_menu_Height = theScreen.Bounds.Height
        g_menu_Width = theScreen.Bounds.Width

        p_fechar = Now()

        g_kmx = "<db_password_part1>"
        g_kmx = g_kmx + "<db_password_part2>"
        g_base = "access"

        g_path = My.Application.Info.DirectoryPath
        ' Only a trailing "\bin\Debug" (its last 10 characters) is cut, so "C:\x\bin\Debug"
        ' becomes "C:\x\". Other paths get a trailing "\".
        If InStr(1, g_path, "\bin\Debug", vbBinaryCompare) > 0 Then
            If Mid(g_path, Len(g_path) - 9, 10) = "\bin\Debug" Then
                g_path = Replace(g_path, "\bin\Debug", "\", 1, -1, vbBinaryCompare)
            Else
                g_path = g_path + "\"
            End If
        Else
            g_path = g_path + "\"
        End If

        ' This keeps a value set earlier. Otherwise it uses the current directory with every
        ' "\bin" removed, so "C:\app\bin" becomes "C:\app".
        If f_Null(g_path_aplicacao) = "" Then
            g_path_aplicacao = Environment.CurrentDirectory
            g_path_aplicacao = Replace(g_path_aplicacao, "\bin", "", 1, -1, vbBinaryCompare)
        End If

        If InStr(1, g_command, "proc_midalix", vbBinaryCompare) > 0 Then
            If piece(g_envia_banco, 2, "|") = "mdb" Then
            End If
        End If

        ' Opening needs the marker and also field 2 of g_envia_banco not equal to "mdb". Field 2
        ' of "x|mdb" blocks the open.
        If InStr(1, g_command, "proc_midalix", vbBinaryCompare) > 0 And piece(g_envia_banco, 2, "|") <> "mdb" Then

            g_empresa = 1
            g_endereco = g_path_aplicacao & "\"
            g_nome_db = "sisfor.mdb"
            g_nome_db_cliente = g_nome_db
            g_endereco_ini = g_path_aplicacao
            g_ender_nome_db = g_path_aplicacao & "\" & g_nome_db
            g_nome_ini = g_endereco_ini & "\multsis.ini"

            ' Running from the fixed development folder takes the INI from a fixed path instead of
            ' beside the application.
            If g_path = "D:\z_vbnet\AcessoRemoto\" Then
                g_endereco_ini = "D:\_Cyralia\_VB\_sisfor\"
                g_nome_ini = "D:\_Cyralia\_VB\_sisfor\sisfor.ini"
            End If
            ' Reading the INI fills t(). t(0) is the base type and t(1) the database path. They
            ' replace the defaults above only when the database is not yet open.
            Arq_ler_grava_arquivo_texto(g_nome_ini, "ler")

            If g_abriu_db <> "sim" Then
                g_base = t(0)
                g_ender_nome_db = t(1)
                'Executa conexção com o banco conforme definição no arq. sisfor.ini
                parametro_de_abertura()
                ' A non-empty g_erro means objConn did not open. Stop before running any query on
                ' it.
                If g_erro <> "" Then
                    MsgBox(g_erro)
                    Exit Sub
                End If
                g_abriu_db = "sim"

                strSQL = "         select  tb_empresa_codigo    , " &
                         "          tb_empresa_nome      , " &
                         "          tb_empresa_navegador , " &
                         "          tb_empresa_panofundo , " &
                         "          tb_empresa_logo        " &
                         "    from  tb_empresa             "
                strSQL = strSQL & "   where  tb_empresa_codigo = " & g_empresa & ""
                rst = fg_sql(strSQL, "Ver se empresa do usuario existe : " & g_usuario & " ")
                ' With no matching row, g_navegador and g_logotipo keep the values
                ' parametro_de_abertura gave them: "" and the series field.
                If rst.EOF <> True Then

                    g_empresa = rst.Fields("tb_empresa_codigo").Value
                    msg_proc(2, "Empresa: " & g_empresa & " - " & rst.Fields("tb_empresa_nome").Value)
                    p_fechar = rst.Fields("tb_empresa_nome").Value
                    g_navegador = f_Null(rst.Fields("tb_empresa_navegador").Value)
                    g_logotipo = f_Null(rst.Fields("tb_empresa_logo").Value)
                    ' For MySQL, doubled backslashes in the logo path are collapsed, so
                    ' "C:\\img\\a.png" becomes "C:\img\a.png".
                    If g_base = "mysql" Then
                        g_logotipo = Replace(g_logotipo, "\\", "\", 1, -1, vbBinaryCompare)
                    End If

                End If
                rst.Close()
                rst = Nothing
            End If
        End If

        ' This block repeats the steps above for the clock routines. If the database is already
        ' open, only the path variables change.
        If InStr(1, g_command, "relogio_rep", vbBinaryCompare) > 0 Then
            g_empresa = 1
            g_endereco = g_path_aplicacao & "\"
            g_nome_db = "sisfor.mdb"
            g_nome_db_cliente = g_nome_db
            g_endereco_ini = g_path_aplicacao
            g_ender_nome_db = g_path_aplicacao & "\" & g_nome_db

            ' InStr matches substrings, so any command with "relogio_rep3" also passed the outer
            ' test. This narrows it to an INI under \bin and a database under \Dados.
            If InStr(1, g_command, "relogio_rep3", vbBinaryCompare) > 0 Then
                g_endereco_ini = g_path_aplicacao & "\bin" ' aqui nesta parte sobre o caminho do banco de dados do relogio que entra rodando num programa do relogio 9 pino no computador que fica na porta
                g_ender_nome_db = g_path_aplicacao & "\Dados\" & g_nome_db
            End If
            ' Aqui já me da a exata informação ond está o banco de dados do sisfor para que o programa do relogio possa ler o banco.
            g_nome_ini = g_endereco_ini & "\sisfor.ini"

            If g_path = "D:\z_vbnet\AcessoRemoto\" Then
                g_endereco_ini = "D:\_Cyralia\_VB\_sisfor\"
                g_nome_ini = "D:\_Cyralia\_VB\_sisfor\sisfor.ini"
            End If
            Arq_ler_grava_arquivo_texto(g_nome_ini, "ler")

            If g_abriu_db <> "sim" Then
                g_base = t(0)
                g_ender_nome_db = t(1)
                'Executa conexção com o banco conforme definição no arq. sisfor.ini
                parametro_de_abertura()
                If g_erro <> "" Then
                    MsgBox(g_erro)
                    Exit Sub
                End If
                g_abriu_db = "sim"

                strSQL = "         select  tb_empresa_codigo    , " &
                         "          tb_empresa_nome      , " &
                         "          tb_empresa_navegador , " &
                         "          tb_empresa_panofundo , " &
                         "          tb_empresa_logo        " &
                         "    from  tb_empresa             "
                strSQL = strSQL & "   where  tb_empresa_codigo = " & g_empresa & ""
                rst = fg_sql(strSQL, "Ver se empresa do usuario existe : " & g_usuario & " ")
                If rst.EOF <> True Then

                    g_empresa = rst.Fields("tb_empresa_codigo").Value
                    msg_proc(2, "Empresa: " & g_empresa & " - " & rst.Fields("tb_empresa_nome").Value)
                    p_fechar = rst.Fields("tb_empresa_nome").Value
                    g_navegador = f_Null(rst.Fields("tb_empresa_navegador").Value)
                    g_logotipo = f_Null(rst.Fields("tb_empresa_logo").Value)
                    If g_base = "mysql" Then
                        g_logotipo = Replace(g_logotipo, "\\", "\", 1, -1, vbBinaryCompare)
                    End If

                End If
                rst.Close()
                rst = Nothing
            End If
        End If

        'VARIAVEIS NÂO DE USUARIO DA ROTINA ABAIXO
        g_suporte = "suporte do SISFOR WhatsApp/Fone: (11)90000-0000 ou pelo site www.midalix.example"

        ' User and password are each built in two parts. g_ftpuser must be complete before it is
        ' copied to g_ftp_username.
        g_ftpuser = "ftp"
        g_ftpsenha = "<ftp_password_part1>"
        g_ftpuser += "usuario"
        g_ftpsenha += "<ftp_password_part2>"

        g_versao = "1.1.0"
        g_tempo_limite = "L|01/12/2024"

        'variavel de qualidade da img, quanto menor melhor a qualidade
        g_qualidade_img = 1.4

        g_site_midalix = "https://www.midalix.example"
        g_ftp_username = g_ftpuser
        g_ftp_password = "<ftp_password>"


        g_ftp_boleto_pasta = "ftp://ftp.midalix.example/web/rec/"
        g_ftp_envia_arquivo = "ftp://ftp.midalix.example/web/work/"
        g_ftp_copiar_arquivo = "ftp://ftp.midalix.example/web/sisfor/"

        ' Servidor de e-mail do relatório para o suporte (FRelogio)
        g_smtp_host = "smtp.midalix.example"
        g_email_suporte = "suporte@midalix.example"

        vbDefault = Cursors.Default
        vbHourglass = Cursors.WaitCursor
        vbSizePointer = Cursors.SizeAll

        ' The entry format is "virtual-key code|SendKeys token|label". Entries 1 and 8 have no
        ' fields, and F13 to F16 have an empty code. g_tecla must already be sized to at least 44
        ' entries, since it is not redimensioned here.
        g_tecla(0) = "8|{BS}|BACKSPACE"
        g_tecla(1) = "QUEBRA QUEBRA DE {}"
        g_tecla(2) = "20|{CAPSLOCK}|CAPS LOCK  "
        g_tecla(3) = "46|{DEL}|DEL ou DELETE {DELETE} ou {DEL}"
        g_tecla(4) = "40|{DOWN}|SETA PARA BAIXO  "
        g_tecla(5) = "35|{END}|FINALIZAR "
        g_tecla(6) = "13|{ENTER}|ENTER {ENTER} ou ~"
        g_tecla(7) = "27|{ESC}|ESC  "
        g_tecla(8) = "AJUDA  AJUDA DO {}"
        g_tecla(9) = "36|{HOME}|INÍCIO "
        g_tecla(10) = "45|{INS}|INS ou INSERT {INSERT} ou "
        g_tecla(11) = "37|{LEFT}|SETA PARA A ESQUERDA {ESQUERDA}"
        g_tecla(12) = "144|{NUM LOCK}|NUM LOCK "
        g_tecla(13) = "34|{PGDN}|PAGE DOWN "
        g_tecla(14) = "33|{PGUP}|PAGE UP "
        g_tecla(15) = "44|{PRTSC}|_KeyUp|TELA DE IMPRESSÃO  (reservado para uso futuro)"
        g_tecla(16) = "39|{RIGHT}|SETA PARA A DIREITA {DIREITA} "
        g_tecla(17) = "145|{SCROLLLOCK}|SCROLL LOCK "
        g_tecla(18) = "9|{TAB}|TAB {GUIA} "
        g_tecla(19) = "38|{UP}|SETA PARA CIMA {A}"
        g_tecla(20) = "112|{F1}|F1 "
        g_tecla(21) = "113|{F2}|F2 "
        g_tecla(22) = "114|{F3}|F3 "
        g_tecla(23) = "115|{F4}|F4 "
        g_tecla(24) = "116|{F5}|F5 "
        g_tecla(25) = "117|{F6}|F6 "
        g_tecla(26) = "118|{F7}|F7 "
        g_tecla(27) = "119|{F8}|F8 "
        g_tecla(28) = "120|{F9}|F9 "
        g_tecla(29) = "121|{F10}|F10 "
        g_tecla(30) = "122|{F11}|F11 "
        g_tecla(31) = "123|{F12}|F12 "
        g_tecla(32) = "|{F13}|F13 "
        g_tecla(33) = "|{F14}|F14 "
        g_tecla(34) = "|{F15}|F15 "
        g_tecla(35) = "|{F16}|F16 "
        g_tecla(36) = "107|{ADD}|Adicionar teclado  "
        g_tecla(37) = "109|{SUBTRACT}|Subtrair de teclado "
        g_tecla(38) = "106|{MULTIPLY}|Multiplicar de teclado  "
        g_tecla(39) = "111|{DIVIDE}|Divisão de teclado  "
        g_tecla(40) = "16|+|SHIFT "
        g_tecla(41) = "17|^|CTRL "
        g_tecla(42) = "18|%|ALT "
        g_tecla(43) = "19|{BREAK}|BREAK "
    End Sub

    Sub parametro_de_abertura()
        Dim erro_db As ADODB.Error
        Dim logo As String
        On Error GoTo Trata_Erro

        Dim theConnectionString As String
        Dim provider As String
        Dim que_usuario As String
        Dim que_senha As String

        ' Field 6 of g_command is prefixed with "|" so that piece(..., 2, "|") returns it
        ' unchanged. Every later test on the series or logo reads piece 2 for that reason.
        g_g_serie_logo_que_entra = "|" & piece(g_command, 6, "|")
        g_serie = "|" & piece(g_command, 6, "|")

        'primeiro volca a base do cliente, conforme serie
        'se for de determinado cliente, tambem pega base dele
        If piece(g_g_serie_logo_que_entra, 2, "|") = "Norvedor" Then
            g_base = "mysql"
        End If

        que_usuario = "sisoper" ' técnico da Midalix #sisoper ' dados para que o lado do midalix POSSA FAZER A SUBSTITUIÇÃO DE ESTRUTURA NO BANCO DO CLIENTE
        que_senha = "<db_password>" ' técnico da Midalix #sisoper ' dados para que o lado do midalix POSSA FAZER A SUBSTITUIÇÃO DE ESTRUTURA NO BANCO DO CLIENTE
        If ComputerName() = "DELL-I7" And GetUser() = "adm" Then
            que_usuario = "admin"
            que_senha = "<admin_password>"
            g_base = "access"
        End If

        logo = f_Null(piece(g_g_serie_logo_que_entra, 2, "|"))
        g_navegador = ""
        g_logotipo = logo
        provider = ""
        theConnectionString = ""

        ' These checks run after the series check, so a match here forces Access even when the
        ' series asked for MySQL.
        If ComputerName() = "ESTACAO-PC" Or GetUser() = "operador.teste" Then
            g_base = "access"
        End If

        If g_base = "access" Then
            ' The final string is the provider prefix, then the database path, then the database
            ' password property. The path comes first because the prefix ends in "Data Source=".
            theConnectionString = g_ender_nome_db & ";Jet OLEDB:Database Password=" & g_kmx & ";"
            provider = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source="
        End If

        If g_base = "mysql" Then
            provider = ""
            theConnectionString = parametro_de_abertura_conexao()

            theConnectionString = "DRIVER={MySQL ODBC 5.1 Driver};SERVER=localhost;DATABASE=sisfor;UID=sisoper;PWD=<db_password>;"
        End If


        objConn.ConnectionString = provider & theConnectionString
        objConn.Mode = ConnectModeEnum.adModeReadWrite
        ' The cursor location is set before Open so recordsets from this connection inherit it.
        objConn.CursorLocation = adUseClient

        objConn.Open()

        If g_base = "access" Then

        End If
        If g_base = "oracle" Then

        End If
        ' These flags are set only after Open succeeds. Callers use g_abriu_db to skip a second
        ' open.
        g_abriu_db = "sim"
        g_sai = "nao"

        Exit Sub
' Non-Access bases show the error at once and leave. For Access, g_erro is rebuilt for each ADO
' error, so only the last one remains.
Trata_Erro:
        If g_rotina = "**deletar tabelas**" Or g_rotina = "**criando tabelas**" Then
            ProcG_Msg_Erro(Err.Number, "", Err.Description)
        End If
        If g_base <> "access" Then
            g_erro = "Atenção! Não foi possível estabelecer conexão com o banco de dados (" & g_base & "), entre em contato com:" & Chr(13)
            g_erro = g_erro & g_suporte & Chr(13) & Chr(13)
            g_erro = g_erro & "Erro: " & Err.Number & " - " & Err.Description
            MsgBox(g_erro)
            Exit Sub
        End If
        g_rotina = "compactar-abrir"
        For Each erro_db In objConn.Errors
            g_erro = "Usuário do SISFOR , não foi possível abrir o banco de dados" & Chr(13)
            g_erro = g_erro & "do sistema, a seguir voce podera executar a rotina de suporte." & Chr(13)
            g_erro = g_erro & "Se esta mensagem continuar a ser apresentada entre em contato com" & Chr(13)
            g_erro = g_erro & g_suporte & Chr(10) & Chr(13) & Chr(10) & Chr(13)
            g_erro = g_erro & "Descrição do erro: " & erro_db.Description & Chr(10) & Chr(13) & Chr(10) & Chr(13)
            g_erro = g_erro & "Numero: " & erro_db.Number & " (" & Hex(erro_db.Number) & ")" & Chr(13)
            g_erro = g_erro & "JetErr: " & erro_db.SQLState
            If g_base = "oracle" And erro_db.Number = -2147467259 Then
                g_erro = "Atenção! o banco de dados Oracle não foi inicializado! [Start Database]" & Chr(10) & Chr(13) & Chr(10) & Chr(13) & "Entre em contato com " & g_suporte & Chr(10) & Chr(13) & Chr(10) & Chr(13)
                logo = MsgBox(g_erro, MsgBoxStyle.Information, "SISFOR - Abrir banco de dados")
                End
            End If
        Next erro_db
        ' This runs when objConn.Errors gave no message. It falls back to Err and adds the file
        ' path for Access.
        If g_erro = "" Then
            If Err.Number <> 0 Then
                logo = "Atenção! Não foi possível estabelecer conexão com o banco de dados (" & g_base & ")" & Chr(13)
                If g_base = "access" Then
                    logo = logo & "Endereço : '" & g_ender_nome_db & "'" & Chr(13) & Chr(13)
                End If
                logo = logo & "Entre em contato com: " & g_suporte & Chr(13) & Chr(13)
                logo = logo & "Erro: " & Err.Number & " - " & Err.Description
                g_erro = logo
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns an ODBC string only when the series is the one tested and the INI file exists.
    ''' Otherwise it returns "". After the INI is read, t(0) to t(5) are overwritten, so t must hold
    ''' at least 6 entries.
    ''' </summary>
    Function parametro_de_abertura_conexao()
        Dim conexao As String
        conexao = ""

        If piece(g_serie, 2, "|") = "Norvedor" Or piece(g_g_serie_logo_que_entra, 2, "|") = "Norvedor" Then
            If Arq_dir(g_nome_ini) <> "" Then
                Arq_ler_grava_arquivo_texto(g_nome_ini, "ler")

                t(0) = "mysql"
                t(1) = g_ender_nome_db
                t(2) = "SISFOR" 'aqui fica o nome do banco de dados
                t(3) = "{MySQL ODBC 5.1 Driver}" 'aqui é o endereço da serie obrigatoriamente
                t(4) = "10.0.4.156" 'aqui é o endereço do ip obrigatoriamente
                t(5) = "Norvedor" 'logotipo do sisfor

                'Para que conecta com o meu localhost, dou uma coleta no arquivo g_nome_ini e nele pelo menos tem que ter somente o comando, 2, "|") = "Norvedor"
                'Com isso o meu comando sai na t(4) direto para o IP=localhost; veja que uso o sisfor.ini para configurar para que envia o meu sistema para o servidor mysql localhost
                'de minha estação aqui da midalix

                If g_nome_ini = "D:\_Cyralia\_VB\_sisfor\sisfor.ini" Then 'pelo D: é o arquivo do Cyralia
                    'Para mim aqui na minha estação,  onde eu considero o ROOT(localhost) 
                    'se for do Sisfor o programa deve mudar para a primeira entrada substituindo o meu número de IP 
                    t(4) = "localhost"

                End If

                Dim g_usuario_mysql As String
                Dim g_Senha_mysql As String
                g_usuario_mysql = "sisoper"
                g_Senha_mysql = "<db_password>"

                If Trim(t(2)) <> "" And Trim(t(2)) <> "eof" And Trim(t(2)) <> "..." Then

                    conexao = "Provider=MSDASQL;DRIVER=" & t(3) & ";user=" & g_usuario_mysql & ";password=" & g_Senha_mysql & ";database=" & t(2) & ";server=" & t(4)

                End If

                'Aqui acaba a conexão do mysql pois tem o identificador g_nome_db que conecto com banco de dados do usuário;
            End If
        End If

        parametro_de_abertura_conexao = conexao
    End Function


    ''' <summary>
    ''' Returns the first IPv4 address of this host's name. When g_simula is set and the first five
    ''' characters of Now match the fixed value, field 2 of g_simula is returned instead.
    ''' </summary>
    Function ip_local()
        Dim strHostname As String
        strHostname = System.Net.Dns.GetHostName()
        Dim ipEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(strHostname)

        Dim addr() As System.Net.IPAddress = ipEntry.AddressList

        Dim x As Integer
        For x = 0 To addr.Length - 1
            If addr(x).AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                Exit For
            End If
        Next
        ip_local = (addr(x).ToString)

        If g_simula <> "" Then
            If Mid(Now, 1, 5) = "02/05" Then
                ip_local = piece(g_simula, 2, "|")
            End If
        End If

    End Function

    ''' <summary>
    ''' p_tipo "1" reads the remote user list and "2" reads config.txt, both from g_path. It returns
    ''' "" on success or "number-description" on failure.
    ''' </summary>
    Function Arq_ler(p_tipo)
        Dim linha As String
        Dim n_arq As String
        Dim i As Integer
        Dim linha_dado As String

        ' g_lin gets 101 slots (0 to 100). A file with more non-blank lines raises an error that
        ' ends in Trata_Erro.
        ReDim g_lin(100)
        ' 1 = pasta do arquivo do banco de dados
        ' 2 = parametro usuario
        Arq_ler = ""

        If p_tipo = "1" Then
            n_arq = g_path & "sisfor lista de usuarios remotos.txt"
        ElseIf p_tipo = "2" Then
            n_arq = g_path & "config.txt"
        End If

        i = 0
        Do
            If g_lin(i) = "" Then
                Exit Do
            End If
            g_lin(i) = ""
            i = i + 1
        Loop

        ' An unknown type returns "" without opening any file, after g_lin is reset.
        If p_tipo <> "1" And p_tipo <> "2" Then
            Exit Function
        End If

        On Error GoTo Trata_Erro
        Dim numeroDoArquivo As Integer
        numeroDoArquivo = FreeFile()

        'rotina abre arquivo
        FileOpen(numeroDoArquivo, n_arq, OpenMode.Input)

        If p_tipo = "1" Then

            i = 0
            Do Until EOF(numeroDoArquivo)

                linha_dado = LineInput(numeroDoArquivo)
                If Len(Trim(linha_dado)) > 0 Then
                    ' Only lines starting with "[" are stored, with brackets removed, so "[ABC]"
                    ' becomes "ABC". The index still advances on other non-blank lines, which
                    ' leaves gaps.
                    If Mid(linha_dado, 1, 1) = "[" Then
                        g_lin(i) = Replace(linha_dado, "[", "")
                        g_lin(i) = Replace(g_lin(i), "]", "")
                    End If
                    i = i + 1
                End If
            Loop

            FileClose(numeroDoArquivo)
            On Error GoTo 0
            Exit Function
        End If

        i = 0
        Do Until EOF(numeroDoArquivo)

            linha_dado = LineInput(numeroDoArquivo)
            If Len(Trim(linha_dado)) > 0 Then
                ' Every non-blank line is kept as is, in file order.
                g_lin(i) = linha_dado

                i = i + 1
            End If
        Loop

        FileClose(numeroDoArquivo)
        On Error GoTo 0
        Exit Function
Trata_Erro:
        Arq_ler = Err.Number & "-" & Err.Description
        On Error GoTo 0
        FileClose(numeroDoArquivo)
        Exit Function
    End Function


    ''' <summary>
    ''' The photo file of an employee, in the Foto folder beside the database (FRelogio, frmcamera).
    ''' </summary>
    Function f_arquivo_foto(ByVal p_codigo As String) As String
        Return Mid(g_ender_nome_db, 1, Len(g_ender_nome_db) - InStr(1, StrReverse(g_ender_nome_db), "\")) & "\Foto\sisfoto_" & p_codigo & ".jpg"
    End Function

End Module
