' Shows the per-line profiler figures for one program unit on a tab page, in a read-only grid
' bound to a local DataTable. The full constructor stores the unit's identity and SQL, builds the
' grid and its column styles, then loads rows through the shared Common.Cmd, whose owner, name and
' uno parameters must already exist. When a unit's own query returns nothing, the page retries
' with the ad hoc SQL and then turns the text red if the unit's timestamp no longer matches the
' stored one. ResizeTextColumn is called once the page is on the form, to bind the grid again and
' stretch the source column.
Imports System.Data.OracleClient

'-------------------------------------------------------------------------------
Class ProfilePage : Inherits TabPage
'-------------------------------------------------------------------------------
    Private dgData As ReadOnlyGrid
    ''' <summary>
    ''' Its MappingName "data" matches the DataTable name set in both constructors; without that
    ''' match the grid ignores these column styles.
    ''' </summary>
    Private tsData As DataGridTableStyle = New DataGridTableStyle
    Private dtData As DataTable

    Private colLine As NumberColumn = New NumberColumn
    Private colTotalTime As NumberColumn = New NumberColumn
    Private colTotalOccur As NumberColumn = New NumberColumn
    Private colMinTime As NumberColumn = New NumberColumn
    Private colMaxTime As NumberColumn = New NumberColumn
    Private colAvgTime As NumberColumn = New NumberColumn
    Private colText As TextColumn = New TextColumn

    Private mstrSQL As String
    Private mstrSQLadhoc As String
    Private mintUnitNumber As Integer
    Private mstrUnitOwner As String
    Private mstrUnitName As String
    Private mstrUnitTimeStamp As String

    ''' <summary>
    ''' Set to False only when unit number 2 loads no rows.
    ''' </summary>
    Public HasData As Boolean = True

    ''' <summary>
    ''' Builds an empty grid and its columns without loading anything, so this page has no SQL or
    ''' unit data.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        dtData = New DataTable("data")
        CreateGrid()
        CreateColumns()
    End Sub

    Friend Sub New( _
            ByVal strSQL As String, _
            ByVal strSQLadhoc As String, _
            ByVal intUnitNumber As Integer, _
            ByVal strUnitOwner As String, _
            ByVal strUnitName As String, _
            ByVal strUnitTimeStamp As String)
        MyBase.New()

        Me.mstrSQL = strSQL
        Me.mstrSQLadhoc = strSQLadhoc
        Me.mintUnitNumber  = intUnitNumber
        Me.mstrUnitOwner = strUnitOwner
        Me.mstrUnitName = strUnitName
        Me.mstrUnitTimeStamp = strUnitTimeStamp

        dtData = New DataTable("data")

        CreateGrid()

        ' Unit number 2 takes its SQL from the savedanonymous entry of sql.xml instead of strSQL
        ' and shows no owner in its title, e.g. "[2]X", while other units show "[5]OWNER.NAME".
        If intUnitNumber = 2 Then
            Me.Text = "[" & intUnitNumber & "]" & strUnitName
            mstrSQL = Common.GetSql("/sqls/data/savedanonymous/sql")
        Else
            Me.Text = "[" & intUnitNumber & "]" & _
                    strUnitOwner & "." & _
                    strUnitName
        End If


        CreateColumns()

        ' The columns must exist before LoadData adds rows, because the typed columns and the
        ' avg_time expression are defined there.
        LoadData(False)
    End Sub

'-------------------------------------------------------------------------------
    Private Sub CheckTimeStamp()
        ' Compares the unit's current timestamp in all_objects with the one the page was created
        ' with and turns the text red on any difference. ExecuteScalar reads only the first
        ' column; owner and name are still bound from LoadData, which calls this only for units
        ' other than 2.
        With Common.Cmd
            .Connection = Common.Conn
            .CommandText = _
                    "select timestamp, :rid as rid, :uno as uno, :bug4044091 as bug4044091 " & _
                    "from all_objects " & _
                    "where owner = :owner " & _
                    "and object_name = :name " & _
                    "and object_type in  ('PACKAGE BODY', 'PROCEDURE', 'FUNCTION', 'TRIGGER')"
            If .ExecuteScalar <> mstrUnitTimeStamp Then
                tsData.ForeColor = Color.Red
                tsData.SelectionForeColor = Color.Red
                ' Mono's DataGrid paints rows with the grid's own colours, not the style's.
                dgData.ForeColor = Color.Red
                dgData.SelectionForeColor = Color.Red
            End If
        End With
    End Sub
'-------------------------------------------------------------------------------
    Private Sub CreateGrid()
        ' BeginInit and EndInit bracket the property changes so they are applied together; Dock
        ' Fill makes the fixed Size only a starting value.
        dgData = New ReadOnlyGrid
        dgData.BeginInit()

        Me.Controls.Add(dgData)

        With dgData
            .DataMember = ""
            .Dock = DockStyle.Fill
            .HeaderForeColor = SystemColors.ControlText
            .Location = New Point(0, 0)
            .Name = "dgData"
            .ReadOnly = True
            .Size = New Size(736, 147)
            .TabIndex = 0
            .RowHeaderWidth = 17
            .CaptionVisible = False
        End With
        dgData.EndInit()
    End Sub

    '
    'DataGridコントロール内の列定義
    '
    Private Sub CreateColumns()
        ' Used only to measure header text for the column widths; disposed at the end.
        Dim g As Graphics = dgData.CreateGraphics()

        dgData.DataSource = dtData


        With tsData
            .RowHeaderWidth = 17
            .MappingName = "data"
            .SelectionBackColor = Common.SelectionColor
            .SelectionForeColor = Color.Black
        End With

        ' avg_time is computed by the DataTable from the other two columns, e.g. total_time 12.5
        ' over total_occur 5 gives 2.5, and LoadData never writes it.
        With dtData.Columns
            .Add("line")
            .Item("line").DataType = Type.GetType("System.Int64")

            .Add("total_time")
            .Item("total_time").DataType = Type.GetType("System.Double")

            .Add("total_occur")
            .Item("total_occur").DataType = Type.GetType("System.Int64")

            .Add("min_time")
            .Item("min_time").DataType = Type.GetType("System.Double")

            .Add("max_time")
            .Item("max_time").DataType = Type.GetType("System.Double")

            .Add("avg_time")
            .Item("avg_time").DataType = Type.GetType("System.Double")
            .Item("avg_time").Expression = "total_time / total_occur"

            .Add("text")
        End With

        With colLine
            .MappingName = "line"
            .HeaderText = "行"
            ' Each width is the measured header or sample text rounded up plus 16 pixels; the line
            ' column measures "99999" so that five-digit line numbers fit.
            .Width = _
                    Convert.ToInt32(Math.Ceiling(g.MeasureString( _
                    "99999", dgData.Font).Width) + 16)
            .Format = "N0"
        End With

        With colTotalTime
            .MappingName = "total_time"
            .HeaderText = "実行時間(milli sec)"
            .Width = _
                    Convert.ToInt32(Math.Ceiling(g.MeasureString( _
                    "実行時間(milli sec)", dgData.Font).Width) + 16)
            ' The time columns show AppGlobals.DecimalPlaces decimals, e.g. 3 gives format "N3",
            ' which NumberColumn applies when painting.
            .Format = "N" & AppGlobals.DecimalPlaces
        End With

        With colTotalOccur
            .MappingName = "total_occur"
            .HeaderText = "実行回数"
            .Width = _
                    Convert.ToInt32(Math.Ceiling(g.MeasureString( _
                    "実行回数", dgData.Font).Width) + 16)
            .Format = "N0"
        End With

        With colMinTime
            .MappingName = "min_time"
            .HeaderText = "最短実行時間"
            .Width = _
                    Convert.ToInt32(Math.Ceiling(g.MeasureString( _
                            "最短実行時間", dgData.Font).Width) + 16)
            .Format = "N" & AppGlobals.DecimalPlaces
        End With

        With colMaxTime
            .MappingName = "max_time"
            .HeaderText = "最長実行時間"
            .Width = _
                    Convert.ToInt32(Math.Ceiling(g.MeasureString( _
                            "最長実行時間", dgData.Font).Width) + 16)
            .Format = "N" & AppGlobals.DecimalPlaces
        End With

        With colAvgTime
            .MappingName = "avg_time"
            .HeaderText = "平均実行時間"
            .Width = _
                    Convert.ToInt32(Math.Ceiling(g.MeasureString( _
                            "平均実行時間", dgData.Font).Width) + 16)
            .Format = "N" & AppGlobals.DecimalPlaces
        End With

        With colText
            .MappingName = "text"
            .HeaderText = "ソース"
        End With

        ' The order added here is the order of the columns on screen.
        With tsData.GridColumnStyles
            .Add(colLine)
            .Add(colTotalTime)
            .Add(colTotalOccur)
            .Add(colMinTime)
            .Add(colMaxTime)
            .Add(colAvgTime)
            .Add(colText)
        End With

        dgData.TableStyles.Add(tsData)
        g.Dispose()

    End Sub
    '
    'データテーブルの作成
    '
    Private Sub LoadData(Optional ByVal blnAdhoc As Boolean = False)
        ' Fills the shared command's parameters and runs mstrSQL, copying each row into dtData;
        ' unit number 2 binds no owner or name and counts as ad hoc, so it never takes the retry
        ' path below.
        With Common.Cmd
            If Not mintUnitNumber = 2 Then
                .Parameters("owner").Value = Me.mstrUnitOwner
                .Parameters("name").Value = Me.mstrUnitName
            Else
                blnAdhoc = True
            End If
            .Parameters("uno").Value = Me.mintUnitNumber
            .CommandText = mstrSQL
        End With

        Dim reader As OracleDataReader = Common.Cmd.ExecuteReader

        If reader.HasRows Then

            With reader
                Dim drLine As DataRow
                While .Read
                    drLine = dtData.NewRow
                    drLine("line") = .Item("line")

                    If .Item("total_time") Is DBNull.Value Then
                        drLine("total_time") = DBNull.Value
                    Else
                        ' All three time columns divide by the same AppGlobals.TimeUnitDivisor, so they share one
                        ' unit. Null values are copied as null instead of going through the
                        ' division.
                        drLine("total_time") = .Item("total_time") / AppGlobals.TimeUnitDivisor
                    End If

                    drLine("total_occur") = .Item("total_occur")

                    If .Item("min_time") Is DBNull.Value Then
                        drLine("min_time") = DBNull.Value
                    Else
                        drLine("min_time") = .Item("min_time") / AppGlobals.TimeUnitDivisor
                    End If

                    If .Item("max_time") Is DBNull.Value Then
                        drLine("max_time") = DBNull.Value
                    Else
                        drLine("max_time") = .Item("max_time") / AppGlobals.TimeUnitDivisor
                    End If

                    drLine("text") = .Item("text")

                    dtData.Rows.Add(drLine)
                End While
            End With

        ElseIf mintUnitNumber = 2 Then 'アドホックSQL
            ' Unit 2 with no rows leaves the page empty instead of retrying.
            HasData = False
        ElseIf Not blnAdhoc Then

            ' No rows for the unit: retries once with the ad hoc SQL. Passing True stops a second
            ' retry when that query also returns nothing. This reader is closed before the retry
            ' opens another.
            reader.Close()
            mstrSQL = mstrSQLadhoc

            LoadData(True)

            ' Runs after the retry whatever that returned, so a unit without its own rows is still
            ' checked for a changed timestamp.
            CheckTimeStamp()
        End If
        reader.Close()
    End Sub

    Friend Sub ResizeTextColumn()
        ' Called once the page is on the form: bound again here, since Mono's DataGrid leaves a source
        ' set before it had a BindingContext unbound.
        dgData.DataSource = dtData
        ' The source column gets the width left after the row header, the six numeric columns and
        ' 24 pixels, but never less than twice its current width, e.g. client 736, header 17 and
        ' others 500 leave 195, so a current width of 100 gives 200; each call that hits this
        ' lower bound doubles the width again.
        colText.Width = _
                Math.Max(colText.Width * 2, _
                dgData.ClientSize.Width - _
                dgData.RowHeaderWidth - _
                colLine.Width - _
                colTotalTime.Width - _
                colTotalOccur.Width - _
                colMinTime.Width - _
                colMaxTime.Width - _
                colAvgTime.Width - 24)
    End Sub
'-------------------------------------------------------------------------------
End Class
'-------------------------------------------------------------------------------
