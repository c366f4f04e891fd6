Imports System.IO

''' <summary>
''' Starts AcessoRemoto in its own process, as SISFOR does, in a fresh working folder that holds
''' the program's settings files, and returns what the steps wrote.
''' </summary>
Public Class Janela
    Public ReadOnly Pasta As String = Path.Combine(Path.GetTempPath(), "acessoremoto-" & Guid.NewGuid().ToString("N"))
    Public Shared ReadOnly Programa As String = AppDomain.CurrentDomain.BaseDirectory

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Pasta, "Foto"))
        Directory.CreateDirectory(Path.Combine(Pasta, "Boleto Internet"))
        For Each ini In {"multsis.ini", "sisfor.ini"}
            File.Copy(Path.Combine(Programa, ini), Path.Combine(Pasta, ini))
        Next
    End Sub

    Public Function Rodar(comando As String, ParamArray passos() As String) As String
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(Programa, "AcessoRemoto.Tests.exe") & """ """ & comando & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8, .WorkingDirectory = Pasta}
        psi.EnvironmentVariables("ACESSOREMOTO_PASSOS") = String.Join(vbLf, passos)
        Using p = Process.Start(psi)
            Dim saida = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(90000) Then p.Kill()
            Return saida.Result
        End Using
    End Function
End Class
