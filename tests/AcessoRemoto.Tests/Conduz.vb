''' <summary>
''' Runs AcessoRemoto as SISFOR starts it (Module1.Main with this process's command line) and
''' works its windows with the steps in ACESSOREMOTO_PASSOS, one a line:
'''   clique:controle  duplo:controle  tecla:controle=Enter  valor:controle=texto
'''   mostra:controle  global:variavel  resposta:Yes|No|OK|Cancel  fecha  consulta:tipo|parametros
'''   marca:lista=texto (checks the rows of a CheckedListBox that hold the text)
''' Each message box is written as "MSG: texto"; one that asks is answered with the next resposta
''' (else OK).
''' When the steps are done it writes "FIM" and ends.
''' </summary>
Module Conduz
    Private ReadOnly passos As New Queue(Of String)
    Private ReadOnly respostas As New Queue(Of String)
    Private WithEvents relogio As New Timer With {.Interval = 150}
    Private ReadOnly ocupadas As New List(Of Form)

    Sub Main()
        Console.OutputEncoding = New Text.UTF8Encoding(False)
        For Each p In (Environment.GetEnvironmentVariable("ACESSOREMOTO_PASSOS") & "").Split(ChrW(10))
            If p.StartsWith("resposta:") Then
                respostas.Enqueue(p.Substring(9))
            ElseIf p <> "" Then
                passos.Enqueue(p)
            End If
        Next
        relogio.Start()
        AcessoRemoto.Module1.Main()
        Escrever("FIM")
    End Sub

    Sub Escrever(texto As String)
        Console.WriteLine(texto.Replace(vbCr, " ").Replace(vbLf, " "))
        Console.Out.Flush()
    End Sub

    Private Sub relogio_Tick(sender As Object, e As EventArgs) Handles relogio.Tick
        Dim formularios = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
        Dim caixa = formularios.FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
        If caixa IsNot Nothing Then
            Escrever("MSG: " & CStr(caixa.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(caixa)))
            ' A box with only OK takes no resposta.
            Dim botoes As MessageBoxButtons = caixa.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(caixa)
            caixa.DialogResult = [Enum].Parse(GetType(DialogResult), If(botoes <> MessageBoxButtons.OK AndAlso respostas.Count > 0, respostas.Dequeue(), "OK"))
            Return
        End If
        ' A window whose step still runs takes no other; a dialog that the step opened does.
        If formularios.Count = 0 OrElse ocupadas.Contains(formularios.Last()) Then Return
        If passos.Count = 0 Then
            If ocupadas.Count > 0 Then Return
            Escrever("FIM")
            Environment.Exit(0)
        End If
        ' The step runs from the window's queue, not inside Tick, so that the timer keeps ticking
        ' (and answering message boxes) while the step waits in a modal loop.
        Dim janela = formularios.Last(), proximo = passos.Dequeue()
        ocupadas.Add(janela)
        janela.BeginInvoke(Sub() Executar(janela, proximo))
    End Sub

    Private Sub Executar(janela As Form, texto As String)
        Try
            Passo(janela, texto)
        Catch ex As Exception
            Escrever("ERRO: " & texto & ": " & ex.ToString())
        End Try
        ocupadas.Remove(janela)
    End Sub

    Private Sub Passo(janela As Form, passo As String)
        Dim verbo = passo.Split(":"c)(0)
        Dim resto = If(passo.Contains(":"), passo.Substring(verbo.Length + 1), "")
        Dim nome = resto.Split("="c)(0)
        Dim valor = If(resto.Contains("="), resto.Substring(nome.Length + 1), "")
        Dim controle As Control = If(nome = janela.Name OrElse nome = "", janela, janela.Controls.Find(nome, True).FirstOrDefault())
        Select Case verbo
            Case "clique"
                If controle.Enabled Then Chamar(controle, "OnClick", EventArgs.Empty) Else Escrever("DESABILITADO: " & nome)
            Case "duplo" : Chamar(controle, "OnDoubleClick", EventArgs.Empty)
            Case "tecla" : Chamar(controle, "OnKeyDown", New KeyEventArgs([Enum].Parse(GetType(Keys), valor)))
            Case "valor" : controle.Text = valor
            Case "fecha" : janela.Close()
            Case "marca"
                Dim lista = DirectCast(controle, CheckedListBox)
                For i = 0 To lista.Items.Count - 1
                    If CStr(lista.Items(i)).Contains(valor) Then lista.SetItemChecked(i, True)
                Next
            Case "consulta"
                ' As FRelogio opens it: the kind in g_tela_consulta, the form as a dialog, the row in xx.
                AcessoRemoto.Module1.g_tela_consulta = resto
                janela.BeginInvoke(Sub()
                                       Dim consulta As New AcessoRemoto.SIFConsulta
                                       consulta.ShowDialog()
                                       Escrever("xx: " & CStr(AcessoRemoto.Module1.xx))
                                   End Sub)
            Case "global"
                Escrever(nome & ": " & CStr(GetType(AcessoRemoto.Module1).GetField(nome).GetValue(Nothing)))
            Case "mostra"
                Escrever(nome & ": " & controle.Text)
                If TypeOf controle Is RadioButton Then Escrever(nome & ".Checked: " & DirectCast(controle, RadioButton).Checked)
                If TypeOf controle Is PictureBox Then Escrever(nome & ".Image: " & (DirectCast(controle, PictureBox).Image IsNot Nothing))
                If TypeOf controle Is Label Then Escrever(nome & ".Visible: " & controle.Visible)
                Dim itens As IList = If(TypeOf controle Is ListBox, DirectCast(controle, ListBox).Items, If(TypeOf controle Is ComboBox, DirectCast(controle, ComboBox).Items, Nothing))
                If itens IsNot Nothing Then
                    For i = 0 To itens.Count - 1
                        Escrever(nome & "[" & i & "]: " & CStr(itens(i)))
                    Next
                End If
        End Select
    End Sub

    Private Sub Chamar(controle As Control, metodo As String, argumento As EventArgs)
        controle.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {argumento.GetType()}, Nothing).Invoke(controle, {argumento})
    End Sub
End Module
