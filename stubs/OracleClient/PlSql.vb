' A stand-in for Oracle Database and its client (System.Data.OracleClient): a plain runner for
' anonymous blocks and stored procedures, with DBMS_OUTPUT and DBMS_PROFILER. It is no PL/SQL
' engine: a block's statements run in order, with no variables. See shared/ORACLE-STANDIN.md.
Imports System.Diagnostics
Imports System.Text

Namespace System.Data.OracleClient

    Friend NotInheritable Class ProfilerUnit
        Friend Number As Integer
        Friend Type As String
        Friend Owner As String
        Friend Name As String
        ''' <summary>The stored unit's timestamp as a date, DBNull for an anonymous block.</summary>
        Friend Timestamp As Object
        ''' <summary>Per executed line: occurrences, total, least and most time in nanoseconds.</summary>
        Friend ReadOnly Lines As New SortedDictionary(Of Integer, Long())

        Friend Sub Count(ByVal line As Integer, ByVal ticks As Long)
            Dim ns As Long = CLng(ticks * 1000000000.0 / Stopwatch.Frequency)
            Dim t() As Long = Nothing
            If Not Lines.TryGetValue(line, t) Then
                t = New Long() {0, 0, Long.MaxValue, 0}
                Lines(line) = t
            End If
            t(0) += 1
            t(1) += ns
            t(2) = Math.Min(t(2), ns)
            t(3) = Math.Max(t(3), ns)
        End Sub
    End Class

    Friend NotInheritable Class PlSqlSession
        Private Const Anonymous As String = "<anonymous>"

        Private Structure Statement
            Dim Text As String
            Dim Line As Integer
            Dim Column As Integer
        End Structure

        Private ReadOnly session As OracleConnection
        Private ReadOnly output As New Queue(Of String)
        ''' <summary>The output buffer's limit in bytes; -1 while DBMS_OUTPUT is not enabled.</summary>
        Private outputLimit As Integer = -1
        Private outputUsed As Integer
        ''' <summary>The run being profiled, Nothing while the profiler is off.</summary>
        Private runId As Long
        Private units As List(Of ProfilerUnit)
        Private runStarted As Long

        Friend Sub New(ByVal session As OracleConnection)
            Me.session = session
        End Sub

        Friend Sub RunBlock(ByVal source As String, ByVal parameters As OracleParameterCollection)
            Dim statements As List(Of Statement) = Parse(source)
            ' Oracle compiles the whole block first, so an undeclared name runs nothing of it.
            For Each s As Statement In statements
                Dim name As String = CallName(s.Text)
                If name IsNot Nothing AndAlso FindProcedure(name) Is Nothing Then
                    Throw OracleException.Undeclared(name, s.Line, s.Column)
                End If
            Next
            Execute(statements, AddUnit("ANONYMOUS BLOCK", Anonymous, Anonymous, DBNull.Value), parameters, "")
        End Sub

        ''' <summary>A call of CommandType.StoredProcedure.</summary>
        Friend Sub CallPackage(ByVal name As String, ByVal parameters As OracleParameterCollection)
            Select Case name.ToLowerInvariant
                Case "dbms_output.enable"
                    Dim size As Object = ValueOf(parameters, "buffer_size")
                    ' A NULL or missing buffer_size gives a fixed limit of 1000000 here, whereas
                    ' in Oracle 10.2 a NULL means an unlimited buffer and an omitted one defaults
                    ' to 20000 bytes.
                    outputLimit = If(size Is DBNull.Value, 1000000, CInt(size))
                Case "dbms_output.get_line"
                    If output.Count > 0 Then
                        Dim line As String = output.Dequeue
                        outputUsed -= line.Length
                        ' An empty line comes back as NULL, as Oracle's empty string is NULL.
                        parameters("line").Value = If(line.Length = 0, DBNull.Value, CObj(line))
                        parameters("status").Value = 0S
                    Else
                        parameters("line").Value = DBNull.Value
                        parameters("status").Value = 1S
                    End If
                Case "dbms_profiler.start_profiler"
                    runId = CLng(session.Query("select coalesce(max(runid), 0) + 1 from plsql_profiler_runs", _
                            CType(Nothing, Dictionary(Of String, Object))).FirstValue)
                    session.Autonomous("insert into plsql_profiler_runs (runid, run_owner, run_date, run_comment, run_comment1) " & _
                            "values (:id, :owner, sysdate, :c, :c1)", New Dictionary(Of String, Object) From { _
                            {"id", runId}, {"owner", session.LoginUser}, _
                            {"c", ValueOf(parameters, "run_comment")}, {"c1", ValueOf(parameters, "run_comment1")}})
                    units = New List(Of ProfilerUnit)
                    runStarted = Stopwatch.GetTimestamp
                    ' The block through which start_profiler is called is the run's first unit.
                    AddUnit("ANONYMOUS BLOCK", Anonymous, Anonymous, DBNull.Value).Count(1, 0)
                    parameters("run_number").Value = runId
                Case "dbms_profiler.stop_profiler"
                    If units Is Nothing Then Return
                    AddUnit("ANONYMOUS BLOCK", Anonymous, Anonymous, DBNull.Value).Count(1, 0)
                    SaveRun()
                    units = Nothing
                Case Else
                    ' Any other package call, including real ones such as dbms_output.disable or
                    ' dbms_output.put_line, is reported here as an undeclared identifier at a
                    ' fixed position, where Oracle would run it.
                    Throw OracleException.Undeclared(name, 1, 7)
            End Select
        End Sub

        Private Sub SaveRun()
            For Each unit As ProfilerUnit In units
                session.Autonomous("insert into plsql_profiler_units (runid, unit_number, unit_type, unit_owner, unit_name, unit_timestamp, total_time) " & _
                        "values (:r, :u, :t, :o, :n, :s, 0)", New Dictionary(Of String, Object) From { _
                        {"r", runId}, {"u", unit.Number}, {"t", unit.Type}, {"o", unit.Owner}, {"n", unit.Name}, {"s", unit.Timestamp}})
                For Each line As KeyValuePair(Of Integer, Long()) In unit.Lines
                    session.Autonomous("insert into plsql_profiler_data (runid, unit_number, line#, total_occur, total_time, min_time, max_time) " & _
                            "values (:r, :u, :l, :o, :t, :mi, :ma)", New Dictionary(Of String, Object) From { _
                            {"r", runId}, {"u", unit.Number}, {"l", line.Key}, {"o", line.Value(0)}, _
                            {"t", line.Value(1)}, {"mi", line.Value(2)}, {"ma", line.Value(3)}})
                Next
            Next
            session.Autonomous("update plsql_profiler_runs set run_total_time = :t where runid = :r", New Dictionary(Of String, Object) From { _
                    {"t", CLng((Stopwatch.GetTimestamp - runStarted) * 1000000000.0 / Stopwatch.Frequency)}, {"r", runId}})
        End Sub

        ''' <summary>
        ''' The unit that a run counts an execution in: a new one for each anonymous block, the one
        ''' already there for a stored unit. Nothing while the profiler is off.
        ''' </summary>
        Private Function AddUnit(ByVal type As String, ByVal owner As String, ByVal name As String, ByVal timestamp As Object) As ProfilerUnit
            If units Is Nothing Then Return Nothing
            If owner <> Anonymous Then
                Dim known As ProfilerUnit = units.Find(Function(u) u.Owner = owner AndAlso u.Name = name AndAlso u.Type = type)
                If known IsNot Nothing Then Return known
            End If
            Dim unit As New ProfilerUnit With {.Number = units.Count + 1, .Type = type, .Owner = owner, .Name = name, .Timestamp = timestamp}
            units.Add(unit)
            Return unit
        End Function

        Private Sub Execute(ByVal statements As List(Of Statement), ByVal unit As ProfilerUnit, _
                ByVal parameters As OracleParameterCollection, ByVal where As String)
            For Each s As Statement In statements
                Dim started As Long = Stopwatch.GetTimestamp
                Try
                    RunStatement(s, parameters, where)
                Finally
                    If unit IsNot Nothing Then unit.Count(s.Line, Stopwatch.GetTimestamp - started)
                End Try
            Next
        End Sub

        Private Sub RunStatement(ByVal s As Statement, ByVal parameters As OracleParameterCollection, ByVal where As String)
            If String.Equals(s.Text, "null", StringComparison.OrdinalIgnoreCase) Then Return
            Dim version As Match = Regex.Match(s.Text, "^dbms_profiler\s*\.\s*get_version\s*\(\s*:(\w+)\s*,\s*:(\w+)\s*\)$", RegexOptions.IgnoreCase)
            If version.Success Then
                parameters(version.Groups(1).Value).Value = 2S
                parameters(version.Groups(2).Value).Value = 0S
                Return
            End If
            Dim name As String = CallName(s.Text)
            If name IsNot Nothing Then
                Dim procedure() As Object = FindProcedure(name)
                If procedure Is Nothing Then Throw OracleException.Undeclared(name, s.Line, s.Column)
                Dim owner As String = CStr(procedure(0)), unitName As String = CStr(procedure(1))
                ' The call's arguments are never bound to the procedure's parameters; its body
                ' runs with the command's own bind values, where Oracle would pass the arguments.
                Execute(Parse(CStr(procedure(3))), AddUnit("PROCEDURE", owner, unitName, procedure(2)), parameters, _
                        """" & owner & "." & unitName & """, ")
                Return
            End If
            Try
                Dim put As Match = Regex.Match(s.Text, "^dbms_output\s*\.\s*put_line\s*\(([\s\S]*)\)$", RegexOptions.IgnoreCase)
                If put.Success Then
                    PutLine(Convert.ToString(session.Query("select " & put.Groups(1).Value, parameters).FirstValue))
                Else
                    ' IF, loops and assignments also arrive here and reach SQLite as they stand,
                    ' failing there, typically as ORA-00900, where Oracle would run them.
                    session.Execute(s.Text, parameters)
                End If
            Catch ex As OracleException
                Throw New OracleException(ex.Code, ex.Message & vbLf & "ORA-06512: at " & where & "line " & s.Line)
            End Try
        End Sub

        Private Sub PutLine(ByVal line As String)
            If outputLimit < 0 Then Return
            ' The limit is counted in characters of each line here, where Oracle counts bytes, so
            ' multibyte text fills Oracle's buffer sooner than this one.
            If outputUsed + line.Length > outputLimit Then
                Throw New OracleException(20000, "ORA-20000: ORU-10027: buffer overflow, limit of " & outputLimit & " bytes")
            End If
            outputUsed += line.Length
            output.Enqueue(line)
        End Sub

        ''' <summary>The [owner.]name that a statement calls, or Nothing when it is not a call.</summary>
        Private Shared Function CallName(ByVal text As String) As String
            If Regex.IsMatch(text, "^(null|select|insert|update|delete|merge|with|lock|dbms_output\s*\.\s*put_line|dbms_profiler\s*\.\s*get_version)\b", _
                    RegexOptions.IgnoreCase) Then Return Nothing
            Dim m As Match = Regex.Match(text, "^([A-Za-z_][\w$#]*(?:\s*\.\s*[A-Za-z_][\w$#]*)?)\s*(\([\s\S]*\))?$")
            Return If(m.Success, Regex.Replace(m.Groups(1).Value, "\s", ""), Nothing)
        End Function

        ''' <summary>A stored procedure: owner, name, timestamp as a date, source; Nothing when none.</summary>
        Private Function FindProcedure(ByVal name As String) As Object()
            ' A dotted name is always read as owner.procedure, so a packaged procedure such as
            ' pkg.proc is looked up as procedure PROC of owner PKG and found undeclared, unlike
            ' Oracle.
            Dim parts() As String = name.ToUpperInvariant.Split("."c)
            Dim key As New Dictionary(Of String, Object) From { _
                    {"o", If(parts.Length = 2, parts(0), session.LoginUser)}, {"n", parts(parts.Length - 1)}}
            Dim found As OracleDataReader = session.Query("select owner, object_name, substr(timestamp, 1, 10) || ' ' || substr(timestamp, 12) as ts " & _
                    "from all_objects where object_type = 'PROCEDURE' and owner = :o and object_name = :n", key)
            If Not found.Read Then Return Nothing
            Dim source As New StringBuilder
            Dim lines As OracleDataReader = session.Query("select text from all_source where type = 'PROCEDURE' and owner = :o and name = :n order by line", key)
            While lines.Read
                source.Append(lines("text")).Append(vbLf)
            End While
            Return New Object() {found("owner"), found("object_name"), found("ts"), source.ToString}
        End Function

        ''' <summary>
        ''' The statements between the unit's first BEGIN and its last END, each with the line and
        ''' column where it starts in the unit's text.
        ''' </summary>
        Private Shared Function Parse(ByVal source As String) As List(Of Statement)
            ' Comments blanked and quoted text masked, at the same positions, so that keywords and
            ' semicolons are looked for in the code alone.
            Dim masked As String = Regex.Replace(source, "'(?:[^']|'')*'|--[^\n]*|/\*[\s\S]*?\*/", _
                    Function(m) If(m.Value.StartsWith("'"), "'" & New String("x"c, m.Length - 2) & "'", _
                            Regex.Replace(m.Value, "[^\n]", " ")))
            Dim first As Match = Regex.Match(masked, "\bbegin\b", RegexOptions.IgnoreCase)
            Dim last As Match = Regex.Match(masked, "\bend\b", RegexOptions.IgnoreCase Or RegexOptions.RightToLeft)
            If Not first.Success OrElse Not last.Success OrElse last.Index < first.Index Then
                Throw New OracleException(6550, "ORA-06550: line 1, column 1:" & vbLf & _
                        "PLS-00103: Encountered the symbol ""end-of-file"" when expecting one of the following: begin end")
            End If
            Dim statements As New List(Of Statement)
            Dim depth As Integer = 0
            Dim start As Integer = first.Index + first.Length
            For i As Integer = start To last.Index - 1
                Select Case masked(i)
                    Case "("c : depth += 1
                    Case ")"c : depth -= 1
                    Case ";"c
                        If depth = 0 Then
                            Dim at As Integer = start
                            While Char.IsWhiteSpace(masked(at))
                                at += 1
                            End While
                            Dim lineStart As Integer = source.LastIndexOf(ChrW(10), Math.Max(at - 1, 0)) + 1
                            statements.Add(New Statement With { _
                                    .Text = source.Substring(at, i - at).Trim, _
                                    .Line = source.Substring(0, at).Split(ChrW(10)).Length, _
                                    .Column = at - lineStart + 1})
                            start = i + 1
                        End If
                End Select
            Next
            Return statements
        End Function

        Private Shared Function ValueOf(ByVal parameters As OracleParameterCollection, ByVal name As String) As Object
            Dim p As OracleParameter = parameters.Find(name)
            Return If(p Is Nothing OrElse p.Value Is Nothing, DBNull.Value, p.Value)
        End Function
    End Class

End Namespace
