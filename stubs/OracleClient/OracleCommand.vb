' A stand-in for Oracle Database and its client (System.Data.OracleClient): the command, its
' parameters, the reader and the exception, as the program calls them. See shared/ORACLE-STANDIN.md.
Namespace System.Data.OracleClient

    Public Enum OracleType
        Number
        VarChar
        Int16
    End Enum

    Public NotInheritable Class OracleException
        Inherits Exception

        Private ReadOnly oraCode As Integer

        Friend Sub New(ByVal code As Integer, ByVal message As String)
            MyBase.New(message)
            oraCode = code
        End Sub

        ''' <summary>The ORA- number that the message starts with.</summary>
        Public ReadOnly Property Code As Integer
            Get
                Return oraCode
            End Get
        End Property

        Friend Shared Function Ora(ByVal code As Integer, ByVal text As String) As OracleException
            Return New OracleException(code, "ORA-" & code.ToString("00000") & ": " & text)
        End Function

        ''' <summary>PLS-00201 as Oracle reports it, at the line and column of the name.</summary>
        Friend Shared Function Undeclared(ByVal name As String, ByVal line As Integer, ByVal column As Integer) As OracleException
            Dim at As String = "ORA-06550: line " & line & ", column " & column & ":" & vbLf
            Return New OracleException(6550, at & "PLS-00201: identifier '" & name.ToUpperInvariant & _
                    "' must be declared" & vbLf & at & "PL/SQL: Statement ignored")
        End Function

        Friend Shared Function FromSqlite(ByVal ex As SqliteException) As OracleException
            Dim text As String = ex.Message.Replace("SQLite error", "").Trim
            If text.Contains("no such table") Then Return Ora(942, "table or view does not exist")
            If text.Contains("already exists") Then Return Ora(955, "name is already used by an existing object")
            If text.Contains("no such column") Then Return Ora(904, "invalid identifier (" & text & ")")
            If text.Contains("UNIQUE constraint") OrElse text.Contains("PRIMARY KEY must be unique") Then
                Return Ora(1, "unique constraint violated")
            End If
            If text.Contains("NOT NULL constraint") Then Return Ora(1400, "cannot insert NULL (" & text & ")")
            Return Ora(900, "invalid SQL statement (" & text & ")")
        End Function
    End Class

    Public NotInheritable Class OracleParameter
        Friend ReadOnly Name As String

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Property Value As Object
        ''' <summary>
        ''' Direction is stored but never read in this stub: results are written into whatever
        ''' parameter the name finds, while the real client fills only output, input-output and
        ''' return-value parameters.
        ''' </summary>
        Public Property Direction As ParameterDirection = ParameterDirection.Input
    End Class

    Public NotInheritable Class OracleParameterCollection
        Friend ReadOnly Items As New List(Of OracleParameter)

        Public Function Add(ByVal name As String, ByVal type As OracleType) As OracleParameter
            Dim p As New OracleParameter(name)
            Items.Add(p)
            Return p
        End Function

        ''' <summary>
        ''' The size is dropped here, and both overloads drop the type, so every parameter is
        ''' untyped and its value goes to SQLite as it is, whereas the real client keeps OracleType
        ''' and Size on the OracleParameter.
        ''' </summary>
        Public Function Add(ByVal name As String, ByVal type As OracleType, ByVal size As Integer) As OracleParameter
            Return Add(name, type)
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As OracleParameter
            Get
                Dim found As OracleParameter = Find(name)
                If found Is Nothing Then Throw New IndexOutOfRangeException("no parameter " & name)
                Return found
            End Get
        End Property

        Public Sub Clear()
            Items.Clear()
        End Sub

        Friend Function Find(ByVal name As String) As OracleParameter
            Return Items.Find(Function(p) String.Equals(p.Name, name.TrimStart(":"c), StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    ''' <summary>Rows read in full when the command ran.</summary>
    Public NotInheritable Class OracleDataReader
        Implements IDisposable

        Private ReadOnly names As List(Of String)
        Private ReadOnly rows As List(Of Object())
        Private current As Integer = -1

        Friend Sub New(ByVal names As List(Of String), ByVal rows As List(Of Object()))
            Me.names = names
            Me.rows = rows
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return rows.Count > 0
            End Get
        End Property

        Public Function Read() As Boolean
            current += 1
            Return current < rows.Count
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim index As Integer = names.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
                If index < 0 Then Throw New IndexOutOfRangeException(name)
                ' Before the first Read, or after the last, current points outside rows and this
                ' throws ArgumentOutOfRangeException, where the real reader throws
                ' InvalidOperationException for a read with no current row.
                Return rows(current)(index)
            End Get
        End Property

        Friend Function FirstValue() As Object
            If rows.Count = 0 Then Return Nothing
            Return rows(0)(0)
        End Function

        Public Sub Close()
            current = rows.Count
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public NotInheritable Class OracleCommand
        Public Property Connection As OracleConnection
        Public Property CommandText As String = ""
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Transaction As OracleTransaction
        Public ReadOnly Property Parameters As New OracleParameterCollection

        Public Function ExecuteNonQuery() As Integer
            Dim session As OracleConnection = Opened()
            If CommandType = CommandType.StoredProcedure Then
                session.PlSql.CallPackage(CommandText.Trim, Parameters)
                Return -1
            End If
            Return session.Execute(CommandText, Parameters)
        End Function

        Public Function ExecuteScalar() As Object
            Return ExecuteReader().FirstValue
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Return Opened().Query(CommandText, Parameters)
        End Function

        Private Function Opened() As OracleConnection
            If Connection Is Nothing OrElse Not Connection.IsOpen Then
                Throw New InvalidOperationException("Invalid operation. The connection is closed.")
            End If
            Return Connection
        End Function
    End Class

End Namespace
