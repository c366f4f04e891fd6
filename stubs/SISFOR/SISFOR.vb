' Stand-in for SISFOR.exe, the time-and-attendance system that launches AcessoRemoto and that
' AcessoRemoto launches again. It only records each launch, with its command line, in
' SISFOR.log beside it.
Module SISFOR
    Sub Main(args As String())
        Dim pasta = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        IO.File.AppendAllText(IO.Path.Combine(pasta, "SISFOR.log"), String.Join(" ", args) & Environment.NewLine)
    End Sub
End Module
