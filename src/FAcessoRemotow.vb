''' <summary>
''' Status window of the remote access: Module1 writes its lines here (lis) and to the log file
''' beside the program (setarq).
''' </summary>
Public Class FAcessoRemotow
    Public Sub lis(ByVal p_texto As String)
        List1.Items.Add(p_texto)
    End Sub

    Public Sub setarq(ByVal p_texto As String)
        My.Computer.FileSystem.WriteAllText(IO.Path.Combine(My.Application.Info.DirectoryPath, "AcessoRemoto.log"), Now & " " & p_texto & vbCrLf, True)
    End Sub
End Class
