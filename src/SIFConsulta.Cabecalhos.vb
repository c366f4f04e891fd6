Partial Public Class SIFConsulta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the header line for the listing named by p_tipo. Any value that matches none of the
    ''' literals below returns an empty string and leaves w_alinha holding the previous call's
    ''' codes.
    ''' </summary>
    Function fcon_cab(ByVal p_tipo)
        ' p_tipo is copied into a String once, so every test below compares the same text. The
        ' tests are separate Ifs rather than ElseIf, but each literal differs, so at most one
        ' block builds the header.
        Dim l_tipo As String = p_tipo
        Dim w_cab As String = ""
        fcon_cab = ""

        If l_tipo = "apartamento" Then
            w_cab = ""
            ' Each block appends one f_tam result per column, left to right, so the order of these
            ' calls is the header's column order.
            w_cab &= f_tam("Seq.Ordem", 5, "e")
            w_cab &= f_tam("Apartamento", 11, "e")
            w_cab &= f_tam("Ramal", 11, "e")
            w_cab &= f_tam("Ala", 11, "e")
            w_cab &= f_tam("Ativo", 11, "e")
            ' Codes go in the same order as the f_tam calls above.
            w_alinha = "e|e|e|e|e|"
        End If

        If l_tipo = "Autorizações" Then
            w_cab = ""
            w_cab &= f_tam("Apartamento", 11, "e")
            w_cab &= f_tam("Status", 6, "e")
            w_cab &= f_tam("Dt.Cadastro", 9, "c")
            w_cab &= f_tam("Dt.Inicio", 5, "e")
            w_cab &= f_tam("Dt.Fim", 5, "e")
            w_cab &= f_tam("Prestador de Serviço", 25, "e")
            w_alinha = "e|e|c|e|e|e|"
        End If

        ' This block does not set w_cab to "" first. It relies on w_cab having started empty at
        ' the top of the call.
        If l_tipo = "Tabela de Data" Then
            w_cab &= f_tam("Nome Tabela de Data", 20, "e")
            w_cab &= f_tam("Ativo", 4, "e")
            w_cab &= f_tam("Hor.Ini", 4, "e")
            w_cab &= f_tam("Hor.Fim", 4, "c")
            w_cab &= f_tam("Bloq ou Liberação", 6, "c")
            w_cab &= f_tam("Dia da Semana", 15, "e")
            w_alinha = "e|e|e|c|c|e|"
        End If
        If l_tipo = "Tabela de Feriados" Then
            w_cab &= f_tam("Grupo de Coletores", 17, "e")
            w_cab &= f_tam("Nome Tabela de Feriados", 17, "e")
            w_cab &= f_tam("Ativo", 2, "c")
            w_cab &= f_tam("Data do Feriado", 5, "e")
            w_alinha = "e|e|c|e|e|e|"
        End If
        ' There are seven columns here, so w_alinha carries seven codes, one per f_tam call.
        If l_tipo = "Tabela de Sirene" Then
            w_cab &= f_tam("Grupo de Coletores", 17, "e")
            w_cab &= f_tam("Nome Tabela de Sirene", 17, "e")
            w_cab &= f_tam("Ativo", 2, "c")
            w_cab &= f_tam("Hora", 5, "e")
            w_cab &= f_tam("Acionamento", 11, "e")
            w_cab &= f_tam("Dia da Semana", 12, "e")
            w_cab &= f_tam("Duração", 1, "e")
            w_alinha = "e|e|c|e|e|e|e|"
        End If

        ' This block has three columns and sets three codes.
        If l_tipo = "Grupo Coletores de Acesso" Then
            w_cab = ""
            w_cab &= f_tam("Nome do Grupo", 10, "e")
            w_cab &= f_tam("Número do Coletor", 10, "e")
            w_cab &= f_tam("Cadastra Biometria", 15, "c")
            w_alinha = "e|e|c"
        End If

        ' The header goes back as one string. w_alinha, set by the same matching block, stays in
        ' the form's field alongside it.
        fcon_cab = w_cab
    End Function
End Class
