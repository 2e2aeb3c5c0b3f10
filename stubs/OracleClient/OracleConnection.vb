' A stand-in for Oracle Database and its client (System.Data.OracleClient): a session on a SQLite
' database, one file per data source, with Oracle's catalogue views and SQL forms carried over.
' See shared/ORACLE-STANDIN.md.
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace System.Data.OracleClient

    Public NotInheritable Class OracleTransaction
        Private ReadOnly session As OracleConnection

        Friend Sub New(ByVal session As OracleConnection)
            Me.session = session
        End Sub

        Public Sub Commit()
            session.EndTransaction(True)
        End Sub

        Public Sub Rollback()
            session.EndTransaction(False)
        End Sub
    End Class

    ''' <summary>Oracle's to_char(date, format) for the elements YYYY MM DD HH24 MI SS.</summary>
    <SqliteFunction(Name:="to_char", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class ToCharFunction
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse args(0) Is DBNull.Value Then Return DBNull.Value
            Dim d As DateTime = If(TypeOf args(0) Is DateTime, CDate(args(0)), _
                    DateTime.Parse(CStr(args(0)), CultureInfo.InvariantCulture))
            Dim text As New StringBuilder
            For Each part As String In Regex.Split(CStr(args(1)), "(YYYY|HH24|MM|DD|MI|SS)", RegexOptions.IgnoreCase)
                Select Case part.ToUpperInvariant
                    Case "YYYY" : text.Append(d.ToString("yyyy", CultureInfo.InvariantCulture))
                    Case "MM" : text.Append(d.ToString("MM"))
                    Case "DD" : text.Append(d.ToString("dd"))
                    Case "HH24" : text.Append(d.ToString("HH"))
                    Case "MI" : text.Append(d.ToString("mm"))
                    Case "SS" : text.Append(d.ToString("ss"))
                    ' Format elements other than these six, such as MON or DY, are copied as
                    ' literal text here, where Oracle's to_char would expand them.
                    Case Else : text.Append(part)
                End Select
            Next
            Return text.ToString
        End Function
    End Class

    Public NotInheritable Class OracleConnection
        ''' <summary>
        ''' Only these four catalogue tables exist, so a query on another dictionary view such as
        ''' user_objects or all_tables fails with ORA-00942 here, unlike Oracle.
        ''' </summary>
        Private Shared ReadOnly Catalogue() As String = { _
                "create table all_objects (owner varchar2(128), object_name varchar2(128), object_type varchar2(23), timestamp varchar2(19))", _
                "create table all_source (owner varchar2(128), name varchar2(128), type varchar2(12), line number, text varchar2(4000))", _
                "create table v$version (banner varchar2(80))", _
                "insert into v$version select 'Oracle Database stand-in Release 10.2.0.1.0 - on SQLite ' || sqlite_version()", _
                "create table dual (dummy varchar2(1))", _
                "insert into dual values ('X')"}

        Private ReadOnly connectionString As String
        Private db As SqliteConnection
        Private inTransaction As Boolean
        ''' <summary>
        ''' The SQLite transaction under an open OracleTransaction, begun by its first write, so that
        ''' reads before it see what other sessions commit, as in Oracle.
        ''' </summary>
        Private tx As SqliteTransaction
        ''' <summary>Writes that outlast a rollback (the profiler's), replayed after one.</summary>
        Private ReadOnly keptWrites As New List(Of KeyValuePair(Of String, Dictionary(Of String, Object)))
        Friend LoginUser As String = ""
        Friend ReadOnly PlSql As PlSqlSession

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(ToCharFunction))
        End Sub

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.connectionString = connectionString
            PlSql = New PlSqlSession(Me)
        End Sub

        Public ReadOnly Property ServerVersion As String
            Get
                ' A fixed text, returned even when the connection is closed, whereas the real
                ' property reports the server's version and throws InvalidOperationException on a
                ' closed connection.
                Return "10.2.0.1.0 Oracle Database stand-in on SQLite"
            End Get
        End Property

        Friend ReadOnly Property IsOpen As Boolean
            Get
                Return db IsNot Nothing
            End Get
        End Property

        Public Sub Open()
            Dim source As String = ""
            For Each part As String In connectionString.Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq < 0 Then Continue For
                Dim value As String = part.Substring(eq + 1).Trim
                Select Case part.Substring(0, eq).Trim.ToLowerInvariant
                    ' Only the user and the data source are read; a password or any other key is
                    ' ignored, so a wrong password is never refused here as a real server would
                    ' refuse it.
                    Case "user", "user id" : LoginUser = value.ToUpperInvariant
                    Case "data source" : source = value
                End Select
            Next
            If source.StartsWith("(") Then
                Dim m As Match = Regex.Match(source, "\((?:SERVICE_NAME|SID)\s*=\s*([^)]*)\)", RegexOptions.IgnoreCase)
                source = If(m.Success, m.Groups(1).Value.Trim, "")
            End If
            If source.Length = 0 Then
                Throw OracleException.Ora(12154, "TNS:could not resolve the connect identifier specified")
            End If
            Dim folder As String = Environment.GetEnvironmentVariable("ORACLE_STANDIN_DIR")
            If String.IsNullOrEmpty(folder) Then folder = Directory.GetCurrentDirectory
            ' Write-ahead logging, so that readers do not block a writer in another session, as in Oracle.
            db = New SqliteConnection("Data Source=" & Path.Combine(folder, source & ".db") & ";Journal Mode=WAL")
            ' A second Open on an already open connection opens another SQLite connection here,
            ' where the real client throws InvalidOperationException.
            db.Open()
            Dim fresh As Boolean = CLng(Query("select count(*) from sqlite_master where name = 'all_objects'", _
                    CType(Nothing, Dictionary(Of String, Object))).FirstValue) = 0
            For Each sql As String In If(fresh, Catalogue, New String() {})
                Run(sql, Nothing)
            Next
        End Sub

        Public Sub Close()
            If db Is Nothing Then Return
            If inTransaction Then EndTransaction(False)
            db.Close()
            db = Nothing
        End Sub

        Public Function BeginTransaction() As OracleTransaction
            ' The connection need not be open here, whereas the real BeginTransaction throws
            ' InvalidOperationException on a closed connection.
            If inTransaction Then Throw New InvalidOperationException("OracleConnection does not support parallel transactions.")
            inTransaction = True
            Return New OracleTransaction(Me)
        End Function

        Friend Sub EndTransaction(ByVal commit As Boolean)
            If Not inTransaction Then Throw New InvalidOperationException("This OracleTransaction has completed; it is no longer usable.")
            inTransaction = False
            Finish(commit)
        End Sub

        ''' <summary>Ends the SQLite transaction, if a write began one; a rollback replays the kept writes.</summary>
        Private Sub Finish(ByVal commit As Boolean)
            If tx IsNot Nothing Then
                If commit Then tx.Commit() Else tx.Rollback()
                tx = Nothing
            End If
            If Not commit Then
                For Each write As KeyValuePair(Of String, Dictionary(Of String, Object)) In keptWrites
                    Run(write.Key, write.Value)
                Next
            End If
            keptWrites.Clear()
        End Sub

        ''' <summary>A write of the database's own that a later rollback keeps.</summary>
        Friend Sub Autonomous(ByVal sql As String, ByVal binds As Dictionary(Of String, Object))
            Run(sql, binds)
            If inTransaction Then keptWrites.Add(New KeyValuePair(Of String, Dictionary(Of String, Object))(sql, binds))
        End Sub

        ''' <summary>A statement of CommandType.Text: a PL/SQL block or unit, DDL, or plain SQL.</summary>
        Friend Function Execute(ByVal sql As String, ByVal parameters As OracleParameterCollection) As Integer
            If Regex.IsMatch(sql, "^\s*(begin|declare)\b", RegexOptions.IgnoreCase) Then
                PlSql.RunBlock(sql, parameters)
                Return -1
            End If
            Dim definition As Match = Regex.Match(sql, "^\s*(create|drop|alter|truncate)\b", RegexOptions.IgnoreCase)
            If Not definition.Success Then Return Run(sql, Binds(parameters))
            ' DDL commits before and after, as in Oracle.
            Finish(True)
            Try
                Ddl(sql)
            Finally
                Finish(True)
            End Try
            Return 0
        End Function

        Friend Function Query(ByVal sql As String, ByVal parameters As OracleParameterCollection) As OracleDataReader
            Return Query(sql, Binds(parameters))
        End Function

        Friend Function Query(ByVal sql As String, ByVal binds As Dictionary(Of String, Object)) As OracleDataReader
            Dim names As New List(Of String)
            Dim rows As New List(Of Object())
            Try
                Using command As SqliteCommand = Prepare(sql, binds), reader As SqliteDataReader = command.ExecuteReader
                    For i As Integer = 0 To reader.FieldCount - 1
                        names.Add(reader.GetName(i))
                    Next
                    While reader.Read
                        Dim row(reader.FieldCount - 1) As Object
                        reader.GetValues(row)
                        rows.Add(row)
                    End While
                End Using
            Catch ex As SqliteException
                Throw OracleException.FromSqlite(ex)
            End Try
            Return New OracleDataReader(names, rows)
        End Function

        Friend Function Run(ByVal sql As String, ByVal binds As Dictionary(Of String, Object)) As Integer
            Try
                If inTransaction AndAlso tx Is Nothing Then tx = db.BeginTransaction
                Using command As SqliteCommand = Prepare(sql, binds)
                    Return command.ExecuteNonQuery
                End Using
            Catch ex As SqliteException
                Throw OracleException.FromSqlite(ex)
            End Try
        End Function

        Private Shared Function Binds(ByVal parameters As OracleParameterCollection) As Dictionary(Of String, Object)
            Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each p As OracleParameter In parameters.Items
                values(p.Name.TrimStart(":"c)) = p.Value
            Next
            Return values
        End Function

        ''' <summary>
        ''' The statement as SQLite takes it: Oracle's forms carried over outside quoted text, and the
        ''' named binds that it uses bound by name.
        ''' </summary>
        Private Function Prepare(ByVal sql As String, ByVal binds As Dictionary(Of String, Object)) As SqliteCommand
            Dim used As New List(Of String)
            Dim text As New StringBuilder
            For Each part As String In Regex.Split(sql, "('(?:[^']|'')*'|""[^""]*"")")
                If part.StartsWith("'") OrElse part.StartsWith("""") Then
                    text.Append(part)
                    Continue For
                End If
                part = Regex.Replace(part, "(?<![\w$#:])([A-Za-z_][\w$]*#[\w$#]*)", """$1""")
                part = Regex.Replace(part, "(?<![\w$#:.])(ora_login_user|user)(?![\w$#])", _
                        "'" & LoginUser.Replace("'", "''") & "'", RegexOptions.IgnoreCase)
                ' sysdate becomes SQLite's local datetime text, not an Oracle DATE, so date
                ' arithmetic and comparisons with real dates do not behave as in Oracle.
                part = Regex.Replace(part, "(?<![\w$#:.])sysdate(?![\w$#])", "datetime('now','localtime')", RegexOptions.IgnoreCase)
                For Each bind As Match In Regex.Matches(part, "(?<![\w:]):([A-Za-z_]\w*)")
                    used.Add(bind.Groups(1).Value)
                Next
                text.Append(part)
            Next
            Dim command As SqliteCommand = db.CreateCommand
            command.Transaction = tx
            command.CommandText = text.ToString
            For Each name As String In used
                If binds IsNot Nothing AndAlso binds.ContainsKey(name) AndAlso Not command.Parameters.Contains(":" & name) Then
                    command.Parameters.AddWithValue(":" & name, If(binds(name), DBNull.Value))
                End If
            Next
            Return command
        End Function

        ''' <summary>Creates or drops an object and keeps all_objects (and all_source) in step.</summary>
        Private Sub Ddl(ByVal sql As String)
            Dim unit As Match = Regex.Match(sql, _
                    "^\s*create\s+(?:or\s+replace\s+)?((procedure|function|package\s+body|package|trigger)\s+(?:""?\w+""?\.)?""?([\w$#]+)""?[\s\S]*)$", _
                    RegexOptions.IgnoreCase)
            If unit.Success Then
                Dim type As String = Regex.Replace(unit.Groups(2).Value.ToUpperInvariant, "\s+", " ")
                Dim name As String = unit.Groups(3).Value.ToUpperInvariant
                Dim source As String = Regex.Replace(unit.Groups(1).Value, "\s*/\s*$", "").Replace(vbCrLf, vbLf)
                Forget(name, type)
                Dim lines() As String = source.Split(ChrW(10))
                For i As Integer = 0 To lines.Length - 1
                    Run("insert into all_source values (:o, :n, :t, :l, :x)", New Dictionary(Of String, Object) From { _
                            {"o", LoginUser}, {"n", name}, {"t", type}, {"l", i + 1}, {"x", lines(i)}})
                Next
                Enter(name, type)
                Return
            End If
            Dim target As Match = Regex.Match(sql, _
                    "^\s*(create|drop)\s+(?:global\s+temporary\s+)?(table|view|index|sequence)\s+(?:""?\w+""?\.)?""?([\w$#]+)""?", _
                    RegexOptions.IgnoreCase)
            Dim name2 As String = target.Groups(3).Value.ToUpperInvariant
            Dim type2 As String = target.Groups(2).Value.ToUpperInvariant
            Dim exists As Boolean = target.Success AndAlso CLng(Query("select count(*) from all_objects where owner = :o and object_name = :n", _
                    New Dictionary(Of String, Object) From {{"o", LoginUser}, {"n", name2}}).FirstValue) > 0
            ' A sequence is only entered in all_objects and no SQL runs for it, so NEXTVAL and
            ' CURRVAL have nothing behind them, unlike a real sequence.
            If type2 = "SEQUENCE" Then
                If target.Groups(1).Value.ToLowerInvariant = "create" Then
                    If exists Then Throw OracleException.Ora(955, "name is already used by an existing object")
                    Enter(name2, type2)
                Else
                    If Not exists Then Throw OracleException.Ora(2289, "sequence does not exist")
                    Forget(name2, type2)
                End If
                Return
            End If
            Run(sql, Nothing)
            If Not target.Success Then Return
            If target.Groups(1).Value.ToLowerInvariant = "create" Then Enter(name2, type2) Else Forget(name2, type2)
        End Sub

        Private Sub Enter(ByVal name As String, ByVal type As String)
            Run("insert into all_objects values (:o, :n, :t, :s)", New Dictionary(Of String, Object) From { _
                    {"o", LoginUser}, {"n", name}, {"t", type}, {"s", DateTime.Now.ToString("yyyy-MM-dd:HH:mm:ss")}})
        End Sub

        Private Sub Forget(ByVal name As String, ByVal type As String)
            Dim key As New Dictionary(Of String, Object) From {{"o", LoginUser}, {"n", name}, {"t", type}}
            Run("delete from all_objects where owner = :o and object_name = :n and object_type = :t", key)
            Run("delete from all_source where owner = :o and name = :n and type = :t", key)
        End Sub
    End Class

End Namespace
