<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts AcessoRemoto in its own process, as SISFOR does, in a fresh working folder that holds
''' the program's settings files, and returns what the steps wrote.
''' </summary>
Public Class Janela
    Implements IDisposable
    Public ReadOnly Pasta As String = Path.Combine(Path.GetTempPath(), "acessoremoto-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The folder the tests run from: the constructor copies the ini files and foto.jpg from here,
    ''' and Rodar launches AcessoRemoto.Tests.exe from here.
    ''' </summary>
    Public Shared ReadOnly Programa As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' Falls back to the fixed folder when FTP_DIR is not set.
    ''' </summary>
    Public Shared ReadOnly Ftp As String = If(Environment.GetEnvironmentVariable("FTP_DIR"), "/tmp/acessoremoto-ftp")

    ''' <summary>
    ''' The browser value of company 1 read by Navegador; it stays Nothing unless Navegador ran, so
    ''' Dispose restores only then.
    ''' </summary>
    Private navegadorAnterior As Object

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Pasta, "Foto"))
        Directory.CreateDirectory(Path.Combine(Pasta, "Boleto Internet"))
        Directory.CreateDirectory(Path.Combine(Pasta, "bin"))
        ' The copy under bin is the one the relogio_rep3 command reads as g_nome_ini.
        For Each ini In {"multsis.ini", "sisfor.ini", Path.Combine("bin", "sisfor.ini")}
            File.Copy(Path.Combine(Programa, ini), Path.Combine(Pasta, ini))
        Next
    End Sub

    Private Const Conexao As String = "Server=localhost;Database=sisfor;User ID=sisoper;Password=<db_password>;SslMode=None"

    ''' <summary>Runs SQL on the sisfor database, with "?" values as parameters.</summary>
    Public Shared Sub Banco(sql As String, ParamArray valores() As Object)
        Using con As New MySqlConnection(Conexao)
            con.Open()
            Using cmd As New MySqlCommand(sql, con)
                For Each v In valores
                    ' Each value is added in order with an empty name, so values must follow the
                    ' order of the "?" marks in sql.
                    cmd.Parameters.AddWithValue("", v)
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>A browser that records its calls; it is the company's g_navegador until Dispose.</summary>
    Public Function Navegador() As String
        Dim script = Path.Combine(Pasta, "navegador.sh")
        ' The script appends all its arguments as one line to navegador.log, so Esperar can read
        ' what the program asked the browser to open.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$*"" >> """ & Pasta & "/navegador.log""" & vbLf)
        ' Waits for chmod so the script is executable before the database points at it.
        Process.Start("chmod", "+x " & script).WaitForExit()
        Using con As New MySqlConnection(Conexao)
            con.Open()
            ' Reads the current value before it is overwritten, for Dispose to restore.
            navegadorAnterior = New MySqlCommand("select tb_empresa_navegador from tb_empresa where tb_empresa_codigo = 1", con).ExecuteScalar()
        End Using
        Banco("update tb_empresa set tb_empresa_navegador = ? where tb_empresa_codigo = 1", script)
        ' The log exists only after the program has called the browser.
        Return Path.Combine(Pasta, "navegador.log")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If navegadorAnterior IsNot Nothing Then Banco("update tb_empresa set tb_empresa_navegador = ? where tb_empresa_codigo = 1", navegadorAnterior)
    End Sub

    Public Function Rodar(comando As String, ParamArray passos() As String) As String
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(Programa, "AcessoRemoto.Tests.exe") & """ """ & comando & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8, .WorkingDirectory = Pasta}
        ' Steps reach the child process as one environment variable, separated by line feeds.
        psi.EnvironmentVariables("ACESSOREMOTO_PASSOS") = String.Join(vbLf, passos)
        Using p = Process.Start(psi)
            ' Reading starts before the wait so the child never stalls on a full output pipe while
            ' this waits.
            Dim saida = p.StandardOutput.ReadToEndAsync()
            ' After 40 seconds the process is killed, and whatever it printed until then is still
            ' returned.
            If Not p.WaitForExit(40000) Then p.Kill()
            Return saida.Result
        End Using
    End Function

    ''' <summary>Waits a little for a file that a launched program writes.</summary>
    Public Shared Function Esperar(arquivo As String) As String
        ' 50 tries 200 ms apart give about 10 seconds; an empty file counts as not yet written,
        ' and a timeout returns "".
        For i = 1 To 50
            If File.Exists(arquivo) AndAlso File.ReadAllText(arquivo) <> "" Then Return File.ReadAllText(arquivo)
            Threading.Thread.Sleep(200)
        Next
        Return ""
    End Function
End Class
