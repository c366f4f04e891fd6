' Stand-in for Controlid.RepCid, the library of the Control iD clock (a device that cannot be had
' here). Plain: it keeps one clock's users and photos in memory, by CPF, with only the members
' that FRelogio calls; without a session (iDClass_Conectar) every call fails.
Namespace Controlid
    Public Class RepCid
        Private Class Usuario
            Public Nome As String
            Public Matricula As Long
            Public Foto As Byte()
        End Class

        Private ReadOnly usuarios As New SortedDictionary(Of Long, Usuario)
        Private leitura As IEnumerator(Of KeyValuePair(Of Long, Usuario))

        Public Property iDClassLogin As String = ""
        Public Property iDClassPassword As String = ""
        Public Property iDClassPort As Integer
        Public Property iDClassSession As String = ""
        Public Property LastLog As String = ""

        ''' <summary>1 when connected, 2 when the address or login is refused.</summary>
        Public Function iDClass_Conectar(ip As String, usuario As String, senha As String, porta As Integer) As Integer
            ' This stub contacts no device and never checks senha: any non-empty address and login
            ' with a positive port opens a session, whereas the library logs in on the clock at
            ' that address.
            If ip = "" OrElse usuario = "" OrElse porta <= 0 Then
                LastLog = "Não foi possível conectar a " & ip
                Return 2
            End If
            iDClassSession = Guid.NewGuid().ToString("N")
            LastLog = "Conectado a " & ip & ":" & porta
            Return 1
        End Function

        Public Function GetLastLog(ByRef log As String) As Boolean
            log = LastLog
            Return LastLog <> ""
        End Function

        Public Function LerDataHora() As String
            If iDClassSession = "" Then Return ""
            Return Now.ToString("dd/MM/yyyy HH:mm:ss")
        End Function

        Public Function GravarUsuario(cpf As Long, nome As String, matricula As Long, senha As Integer, salt As String, pasta As String, tamanho As Integer, ativo As Boolean) As Boolean
            If iDClassSession = "" OrElse cpf <= 0 Then Return False
            ' This stub keeps only the name and matricula; senha, salt, pasta, tamanho and ativo
            ' are ignored, and re-recording a CPF drops the photo it had.
            usuarios(cpf) = New Usuario With {.Nome = nome, .Matricula = matricula}
            LastLog = "Usuário gravado: " & cpf
            Return True
        End Function

        Public Function RemoverUsuario(cpf As Long, cartao As UInteger) As Boolean
            If iDClassSession = "" Then Return False
            LastLog = "Usuário removido: " & cpf
            Return usuarios.Remove(cpf)
        End Function

        ''' <summary>Starts reading the users; each iDClass_LerUsuario671 then gives the next one.</summary>
        Public Function iDClass_LerDadosUsuario(ByRef cpf As Long, ByRef nome As String, ByRef matricula As Long, ByRef senha As Integer, ByRef salt As String, ByRef admin As UInteger, ByRef cartao As UInteger, ByRef existe As Boolean, ByRef cartoes As String()) As Boolean
            If iDClassSession = "" Then Return False
            leitura = usuarios.ToList().GetEnumerator()
            Return True
        End Function

        Public Function iDClass_LerUsuario671(ByRef cpf As Long, ByRef nome As String, ByRef matricula As Long, ByRef senha As Integer, ByRef salt As String, ByRef admin As UInteger, ByRef cartao As UInteger, ByRef existe As Boolean, ByRef cartoes As String()) As Boolean
            If leitura Is Nothing OrElse Not leitura.MoveNext() Then Return False
            cpf = leitura.Current.Key
            nome = leitura.Current.Value.Nome
            matricula = leitura.Current.Value.Matricula
            existe = True
            Return True
        End Function

        Public Function iDClassFacial_LerDadosUsuario(cpf As Long, ByRef nome As String, ByRef matricula As Long, ByRef senha As Integer, ByRef salt As String, ByRef admin As UInteger, ByRef cartao As UInteger, ByRef ativo As Boolean, ByRef tamanho As Integer) As Boolean
            If iDClassSession = "" OrElse Not usuarios.ContainsKey(cpf) Then Return False
            nome = usuarios(cpf).Nome
            matricula = usuarios(cpf).Matricula
            ativo = True
            Return True
        End Function

        Public Function iDClassFacial_ResgatarImagem(cpf As Long, ByRef imagem As Byte(), ByRef existe As Boolean) As Boolean
            existe = iDClassSession <> "" AndAlso usuarios.ContainsKey(cpf) AndAlso usuarios(cpf).Foto IsNot Nothing
            imagem = If(existe, usuarios(cpf).Foto, Nothing)
            Return existe
        End Function

        Public Function iDClassFacial_CadastrarImagem(cpf As Long, imagem As Byte(), quantidade As Integer, ByRef informacao As String, sobrepor As Boolean) As Boolean
            If iDClassSession = "" OrElse Not usuarios.ContainsKey(cpf) Then
                informacao = "Usuário não cadastrado: " & cpf
                Return False
            End If
            usuarios(cpf).Foto = imagem
            LastLog = "Foto gravada: " & cpf
            Return True
        End Function

        Public Function iDClassFacial_RemoverImagem(cpf As Long) As Boolean
            If iDClassSession = "" OrElse Not usuarios.ContainsKey(cpf) OrElse usuarios(cpf).Foto Is Nothing Then Return False
            usuarios(cpf).Foto = Nothing
            LastLog = "Foto removida: " & cpf
            Return True
        End Function
    End Class
End Namespace
