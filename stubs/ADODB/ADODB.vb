' Stand-in for Microsoft ActiveX Data Objects (ADODB), a Windows COM library that cannot be had
' here. It holds only the members AcessoRemoto calls and hands the work on to MariaDB through the
' MySqlConnector package. Errors are raised as COMException, as ADO raises them, so that On Error,
' Err.Number and Err.Description see them, and Connection.Errors carries them.

Namespace ADODB

    Public Enum ConnectModeEnum
        adModeUnknown = 0
        adModeRead = 1
        adModeWrite = 2
        adModeReadWrite = 3
    End Enum

    Public Class [Error]
        Public Property Description As String
        Public Property Number As Integer
        Public Property SQLState As String
    End Class

    Public Class Errors
        Inherits List(Of [Error])
    End Class

    Public Class [Property]
        Public Property Value As Object
    End Class

    Public Class Properties
        Private ReadOnly itens As New Dictionary(Of Object, [Property])
        Default Public ReadOnly Property Item(index As Object) As [Property]
            Get
                ' In this stub an unknown key adds and returns a new empty Property, whereas ADO
                ' raises an item-not-found error for a name that is not in the collection.
                If Not itens.ContainsKey(index) Then itens(index) = New [Property]
                Return itens(index)
            End Get
        End Property
    End Class

    Public Class Connection
        Private Const adErrProviderNotFound As Integer = &H800A0E7A
        Private Const E_FAIL As Integer = &H80004005

        Public Property ConnectionString As String = ""
        Public Property Mode As ConnectModeEnum
        Public Property CursorLocation As Integer
        Public ReadOnly Property Errors As New Errors
        Public ReadOnly Property Properties As New Properties
        Friend Db As MySqlConnection

        ''' <summary>
        ''' Reads an ODBC-style string (DRIVER/SERVER/DATABASE/UID/PWD or
        ''' user/password/database/server) and opens MariaDB with it. Any other provider, such as
        ''' Microsoft.ACE or Jet OLEDB, fails as ADO fails when the provider is not installed.
        ''' </summary>
        Public Sub Open()
            Errors.Clear()
            Dim b As New MySqlConnectionStringBuilder With {.TreatTinyAsBoolean = False, .ConvertZeroDateTime = True, .SslMode = MySqlSslMode.None}
            For Each par As String In ConnectionString.Split(";"c)
                Dim i As Integer = par.IndexOf("="c)
                If i < 0 Then Continue For
                Dim valor As String = par.Substring(i + 1).Trim()
                Select Case par.Substring(0, i).Trim().ToLowerInvariant()
                    Case "provider"
                        If valor.ToUpperInvariant() <> "MSDASQL" Then Falhar("Provider cannot be found. It may not be properly installed.", adErrProviderNotFound, "")
                    Case "server" : b.Server = valor
                    Case "database" : b.Database = valor
                    Case "uid", "user" : b.UserID = valor
                    Case "pwd", "password" : b.Password = valor
                End Select
            Next
            If b.Server = "" Then Falhar("Provider cannot be found. It may not be properly installed.", adErrProviderNotFound, "")
            Try
                Db = New MySqlConnection(b.ConnectionString)
                Db.Open()
            Catch ex As MySqlException
                Db = Nothing
                Falhar(ex.Message, E_FAIL, ex.SqlState)
            End Try
        End Sub

        Friend Sub Falhar(mensagem As String, numero As Integer, estado As String)
            Errors.Add(New [Error] With {.Description = mensagem, .Number = numero, .SQLState = estado})
            Throw New COMException(mensagem, numero)
        End Sub

        Friend Function Comando(sql As String) As MySqlCommand
            Errors.Clear()
            If Db Is Nothing Then Falhar("Operation is not allowed when the object is closed.", &H800A0E78, "")
            Return New MySqlCommand(sql, Db)
        End Function
    End Class

    Public Class Field
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class Fields
        Private ReadOnly rs As Recordset
        Friend Sub New(dono As Recordset)
            rs = dono
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return rs.Nomes.Count
            End Get
        End Property
        ''' <summary>By name or by position, as ADO's Fields(index) takes it.</summary>
        Default Public ReadOnly Property Item(index As Object) As Field
            Get
                Dim i As Integer
                If TypeOf index Is String Then
                    i = rs.Nomes.FindIndex(Function(n) String.Equals(n, CStr(index), StringComparison.OrdinalIgnoreCase))
                    If i < 0 Then Throw New COMException("Item cannot be found in the collection corresponding to the requested name or ordinal.", &H800A0CC1)
                Else
                    i = CInt(index)
                End If
                If rs.EOF Then Throw New COMException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.", &H800A0BCD)
                Return New Field With {.Name = rs.Nomes(i), .Value = rs.Linhas(rs.Posicao)(i)}
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A static, client-side set: a SELECT reads all its rows at Open; any other statement is
    ''' executed and leaves the set empty.
    ''' </summary>
    Public Class Recordset
        Public Property ActiveConnection As Object
        Public Property CursorLocation As Integer
        Public Property CursorType As Integer
        Public Property LockType As Integer
        Friend Nomes As New List(Of String)
        Friend Linhas As New List(Of Object())
        Friend Posicao As Integer

        Public Sub Open(Optional Source As Object = Nothing, Optional ActiveConnection As Object = Nothing)
            If ActiveConnection IsNot Nothing Then Me.ActiveConnection = ActiveConnection
            Dim con As Connection = Me.ActiveConnection
            Dim sql As String = CStr(Source)
            Using cmd = con.Comando(sql)
                Ler(con, cmd)
            End Using
        End Sub

        Friend Sub Ler(con As Connection, cmd As MySqlCommand)
            Nomes.Clear()
            Linhas.Clear()
            Posicao = 0
            Try
                Using r = cmd.ExecuteReader()
                    For i = 0 To r.FieldCount - 1
                        Nomes.Add(r.GetName(i))
                    Next
                    While r.Read()
                        Dim linha(r.FieldCount - 1) As Object
                        r.GetValues(linha)
                        Linhas.Add(linha)
                    End While
                End Using
            Catch ex As MySqlException
                con.Falhar(ex.Message, &H80004005, ex.SqlState)
            End Try
        End Sub

        Public ReadOnly Property Fields As New Fields(Me)

        Public ReadOnly Property EOF As Boolean
            Get
                Return Posicao >= Linhas.Count
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                ' This stub always gives the full row count, whatever CursorType says, whereas ADO
                ' gives -1 when its cursor cannot tell the count, as with a forward-only server
                ' cursor.
                Return Linhas.Count
            End Get
        End Property

        Public Sub MoveNext()
            ' At EOF this stub leaves the position where it is and raises nothing, whereas ADO
            ' raises an error when MoveNext is called with EOF already True.
            If Posicao < Linhas.Count Then Posicao += 1
        End Sub

        Public Sub MoveLast()
            ' On an empty set this stub only sets position 0, so EOF stays True, whereas ADO
            ' raises an error because there is no current record.
            Posicao = Math.Max(0, Linhas.Count - 1)
        End Sub

        Public Sub Close()
            Linhas.Clear()
            Posicao = 0
        End Sub

        ''' <summary>
        ''' Empty body in this stub; ADO's Cancel stops a pending asynchronous Open or Execute.
        ''' </summary>
        Public Sub Cancel()
        End Sub
    End Class

    Public Enum DataTypeEnum
        adInteger = 3
        adVarChar = 200
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Class Parameter
        Public Property Name As String
        Public Property Type As DataTypeEnum
        Public Property Value As Object
    End Class

    Public Class Parameters
        Inherits List(Of Parameter)
        Public Sub Append(parametro As Parameter)
            Add(parametro)
        End Sub
    End Class

    ''' <summary>A statement whose "?" markers take the Parameters in order.</summary>
    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandText As String = ""
        Public ReadOnly Property Parameters As New Parameters

        Public Function CreateParameter(Optional Name As String = "", Optional Type As DataTypeEnum = DataTypeEnum.adVarChar, Optional Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput, Optional Size As Integer = 0, Optional Value As Object = Nothing) As Parameter
            ' This stub drops Direction and Size, which ADO keeps on the Parameter.
            Return New Parameter With {.Name = Name, .Type = Type, .Value = Value}
        End Function

        ''' <summary>Runs the statement; a SELECT comes back as a static Recordset.</summary>
        Public Function Execute() As Recordset
            Dim rs As New Recordset With {.ActiveConnection = ActiveConnection}
            Using cmd = ActiveConnection.Comando(CommandText)
                For Each p In Parameters
                    cmd.Parameters.AddWithValue("", p.Value)
                Next
                rs.Ler(ActiveConnection, cmd)
            End Using
            Return rs
        End Function
    End Class

End Namespace
