' Lets the user type a PL/SQL block, run it under the Oracle profiler, and browse the stored runs
' and their units in two grids and a set of result tabs. ProfileDatabase enables DBMS_OUTPUT and
' starts the profiler with the comments from a dialog. It then runs the editor text and stops the
' profiler, and may roll back and save source. Afterwards it reads the output buffer and hands the
' new run number to LoadProcedures, which fills the units grid and adds one detail tab per unit.
' All database work shares Common.Cmd and the transaction that the constructor opens, so each step
' clears its parameters and resets CommandType for the next. ApplyCurrentEnvironments reads the
' options file for fonts, decimal places and buffer size before the fonts are applied.
Imports System.IO
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Text
Imports System.Data.OracleClient
Friend Class frmExecute

#Region " Windows フォーム デザイナ で生成されたコード "

	''' <summary>
	''' The editor and both grids are built before ApplyCurrentEnvironments, which takes its default
	''' font names and sizes from rtxtProcedure and datagridRuns and so needs them to exist.
	''' </summary>
	Friend Sub New()
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		'これが Windows フォーム デザイナで必要です。
		InitializeComponent()
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		Call InitializeForm()
		Me.Icon = CType(Common.ResManager.GetObject("icon"), System.Drawing.Icon)
		Me.Text = Common.AppTitle
		Me.rtxtProcedure.Select()
		' The column setup calls CreateGraphics on the grid to measure widths, so each grid is
		' created before its columns.
		Call InitializeDatagridMaster()
		Call InitializeDatagridMasterColumns()
		Call InitializeDatagridDetail()
		Call InitializeDatagridDetailColumns()
		Call ApplyCurrentEnvironments()
		Call ApplyCurrentFont()
		' One transaction is kept open on Common.Cmd for the form's lifetime. Every rollback or
		' commit below starts a new one straight away, so there is always one in place.
		mdataTransaction = Common.Conn.BeginTransaction
		Common.Cmd.Transaction = mdataTransaction
		Call RestoreToolBarStatus()
	End Sub

#End Region

    Private rtxtProcedure As A1.RichTextBoxEx
    Private datagridRuns As ReadOnlyGrid
    Private datagridUnits As ReadOnlyGrid
    ''' <summary>
    ''' The table names "units" and "runs" equal the MappingName of the two table styles, which is
    ''' how each DataGrid finds its style.
    ''' </summary>
    Private dataMasterUnit As System.Data.DataTable = New Data.DataTable("units")
    Private dataMasterRun As System.Data.DataTable = New Data.DataTable("runs")
    Private dsTableStyleUnits As System.Windows.Forms.DataGridTableStyle = New DataGridTableStyle
    Private dsTableStyleRuns As System.Windows.Forms.DataGridTableStyle = New DataGridTableStyle
    ''' <summary>
    ''' Holds the transaction opened in the constructor; later commits and rollbacks put new
    ''' transactions straight onto Common.Cmd.Transaction and leave this field as it is.
    ''' </summary>
    Private mdataTransaction As OracleTransaction
    ''' <summary>
    ''' The reader currently open on Common.Cmd; LoadProcedures and SaveSource set it back to
    ''' Nothing.
    ''' </summary>
    Private mdataReader As OracleDataReader
    ''' <summary>
    ''' Row under the last mouse press in either grid, shared by both grids' handlers; it is -1
    ''' before any press, and HitTest also gives -1 when the press is not on a row.
    ''' </summary>
    Private mlngCurrentRow As Long = -1
    ''' <summary>
    ''' Decoded with Encoding.Unicode (UTF-16) into the body and caption of the notice that
    ''' ProfileDatabase shows when the licence check fails.
    ''' </summary>
    Private Shared bytesProfilerMessage As Byte() = New Byte() {85, 138, 161, 79, 72, 114, 103, 48, 111, 48, 119, 141, 213, 82, 89, 48, 139, 48, 84, 48, 104, 48, 107, 48, 0, 78, 166, 94, 87, 48, 75, 48, 6, 82, 144, 103, 146, 48, 159, 91, 76, 136, 89, 48, 139, 48, 83, 48, 104, 48, 111, 48, 103, 48, 77, 48, 126, 48, 91, 48, 147, 48, 2, 48}
    Private Shared bytesProfilerTitle As Byte() = New Byte() {85, 138, 161, 79, 72, 114}

	''' <summary>
	''' Creates the editor inside the execute tab; AcceptsTab keeps the Tab key in the text instead
	''' of moving focus, and the font set here is replaced later by ApplyCurrentFont.
	''' </summary>
	Private Sub InitializeForm()
		rtxtProcedure = New A1.RichTextBoxEx()
        rtxtProcedure.AcceptsTab = True
        rtxtProcedure.Dock = DockStyle.Fill
        rtxtProcedure.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        rtxtProcedure.Location = New System.Drawing.Point(0, 0)
        rtxtProcedure.Name = "rtxtProcedure"
        rtxtProcedure.Size = New System.Drawing.Size(517, 147)
        rtxtProcedure.TabIndex = 6
        rtxtProcedure.Text = ""
		Me.tabpExecute.Controls.Add(Me.rtxtProcedure)
	End Sub

	''' <summary>
	''' BeginInit and EndInit bracket the property settings; MouseDown records the row that
	''' DoubleClick then opens.
	''' </summary>
	Private Sub InitializeDatagridMaster()
		datagridRuns = New ReadOnlyGrid
		CType(datagridRuns, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabpRuns.Controls.Add(datagridRuns)
		datagridRuns.CaptionVisible = False
		datagridRuns.DataMember = ""
		datagridRuns.Dock = System.Windows.Forms.DockStyle.Fill
		datagridRuns.HeaderForeColor = System.Drawing.SystemColors.ControlText
		datagridRuns.Location = New System.Drawing.Point(0, 0)
		datagridRuns.Name = "dgRuns"
		datagridRuns.ReadOnly = True
		datagridRuns.Size = New System.Drawing.Size(736, 147)
		datagridRuns.TabIndex = 0
		CType(datagridRuns, System.ComponentModel.ISupportInitialize).EndInit()
        AddHandler datagridRuns.MouseDown, AddressOf DatagridRuns_MouseDown
        AddHandler datagridRuns.DoubleClick, AddressOf DatagridRuns_MouseDoubleClick
	End Sub

	Private Sub InitializeDatagridDetail()
		datagridUnits = New ReadOnlyGrid
		CType(datagridUnits, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabpUnits.Controls.Add(datagridUnits)
		datagridUnits.CaptionVisible = False
		datagridUnits.DataMember = ""
		datagridUnits.Dock = System.Windows.Forms.DockStyle.Fill
		datagridUnits.HeaderForeColor = System.Drawing.SystemColors.ControlText
		datagridUnits.Location = New System.Drawing.Point(0, 0)
		datagridUnits.Name = "dgUnits"
		datagridUnits.ReadOnly = True
		datagridUnits.Size = New System.Drawing.Size(736, 147)
		datagridUnits.TabIndex = 0
		CType(datagridUnits, System.ComponentModel.ISupportInitialize).EndInit()
		AddHandler Me.datagridUnits.MouseDown, AddressOf DatagridDetail_MouseDown
		AddHandler Me.datagridUnits.DoubleClick, AddressOf DatagridDetail_MouseDoubleClick
	End Sub

    Private Sub mnuExecuteProfiler_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ProfileDatabase()
    End Sub

	''' <summary>
	''' 実行欄のプロシージャをプロファイラを有効にして実行します。
	''' </summary>
	Private Sub ProfileDatabase()
		Dim lngRunNumber As Long
		Dim frmProfileDialog As frmRunName
		' Replaced at once by the dialog's Tag array: index 0 is the run comment, index 1 the
		' second comment, and index 2 the flag for saving source.
		Dim objParameters(2) As Object
		frmProfileDialog = New frmRunName
		' Blank or whitespace-only text only brings up the warning; the dialog made above is then
		' disposed at the end of the method without being shown.
		If rtxtProcedure.Text.Trim.Length = 0 Then
			MessageBox.Show("プロシージャが入力されていません。" & Environment.NewLine & "分析対象のプロシージャを実行欄に記述してください。", "プロシージャが入力されていません", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		ElseIf frmProfileDialog.ShowDialog() = DialogResult.OK Then
			Me.Cursor = Cursors.WaitCursor
			objParameters = CType(frmProfileDialog.Tag, Object())
			' Set to Nothing here so that the null-conditional Dispose at the end skips it on this
			' path.
			frmProfileDialog.Dispose()
			frmProfileDialog = Nothing
			' Built before anything runs, so Oracle error text can be appended to it and the
			' DBMS_OUTPUT lines can later be put in front of that text.
			Dim tabpOutput As New ResultTabPage
			With Common.Cmd
				Try
					.CommandText = "dbms_output.enable"
					' The buffer size comes from the options file; the parameter is cleared right
					' after, because the next call reuses Common.Cmd.
					.Parameters.Add("buffer_size", OracleType.Number).Value = AppGlobals.OutputBufferSize
					.CommandType = CommandType.StoredProcedure
					.ExecuteNonQuery()
					.Parameters.Clear()
					.CommandText = "dbms_profiler.start_profiler"
					.Parameters.Add("run_comment", OracleType.VarChar).Value = objParameters(0)
					' run_number comes back as an output value. If the call fails before it is
					' read, lngRunNumber stays 0, and 0 is the number later passed on to
					' LoadProcedures.
					.Parameters.Add("run_number", OracleType.Number)
					.Parameters("run_number").Direction = ParameterDirection.Output
					' The second comment is sent only when it is not empty.
					If objParameters(1).Length > 0 Then
						.Parameters.Add("run_comment1", OracleType.VarChar).Value = objParameters(1)
					End If
					.CommandType = CommandType.StoredProcedure
					.ExecuteNonQuery()
					lngRunNumber = CLng(.Parameters("run_number").Value)
					.Parameters.Clear()
					' The editor's whole text runs as one plain-text command.
					.CommandText = rtxtProcedure.Text
					.CommandType = CommandType.Text
					.ExecuteNonQuery()
				Catch oraEx As OracleException
					With tabpOutput
						' Oracle errors go into the output tab instead of an error box. Where
						' NewLine is CR LF, "a" CR LF "b" becomes "a" CR CR LF "b" after the first
						' Replace, and the second Replace brings it back to "a" CR LF "b".
						.ResultText &= oraEx.Message.Replace(Convert.ToChar(10), Environment.NewLine).Replace(Convert.ToChar(13) & Environment.NewLine, Environment.NewLine)
					End With
				Catch ex As Exception
					Common.ShowError(ex, "")
				Finally
					Try
						' Runs in Finally, so the profiler is stopped whether or not the block
						' failed; a failure here is only shown and the steps after it still run.
						.CommandText = "dbms_profiler.stop_profiler"
						.CommandType = CommandType.StoredProcedure
						.ExecuteNonQuery()
					Catch ex As Exception
						Common.ShowError(ex, "")
					Finally
						Try
							.CommandType = CommandType.Text
							' With AppGlobals.RollbackExecution, the block's changes are undone and a new
							' transaction is opened at once. The anonymous block's source is saved
							' only on this path, under the run number and a fixed timestamp.
							If AppGlobals.RollbackExecution Then
								.Transaction.Rollback()
								.Transaction = Common.Conn.BeginTransaction
								If objParameters(2) = True Then
									SaveSource("<anonymous>", "<anonymous>", "1900/01/01:00:00:00", lngRunNumber)
								End If
							End If
							' Without a licence, profiling is switched off both on the menu and
							' on the toolbar.
							If Not Common.CheckLicense(False) Then
								mnuExecuteProfiler.Enabled = False
								toolExecuteProfiler.Enabled = False
								' Body and caption come from the two byte arrays, decoded as
								' UTF-16.
								MessageBox.Show(Encoding.Unicode.GetString(bytesProfilerMessage), Encoding.Unicode.GetString(bytesProfilerTitle), MessageBoxButtons.OK, MessageBoxIcon.Information)
							End If
						Catch ex As Exception
							Common.ShowError(ex, "")
						Finally
							' Order matters: the buffered output is read first. LoadProcedures
							' then calls ClearUnits, which removes every result tab but the first.
							' The output tab is added last so that it survives and ends up as the
							' final tab.
							GetOutputBuffer(tabpOutput)
							LoadProcedures(lngRunNumber, CBool(objParameters(2)))
							' Puts the selection start at the text's length, just past its last
							' character.
							tabpOutput.ResultSelectionStart = tabpOutput.ResultText.Length
							tabResults.TabPages.Add(tabpOutput)
							' Leaves Common.Cmd in text mode for whatever runs on it next.
							.CommandType = CommandType.Text
						End Try
					End Try
				End Try
			End With
			With tabResults
				' The last tab is the output tab that was added just above.
				.SelectedIndex = .TabPages.Count - 1
			End With
			Me.Cursor = Cursors.Default
		End If
		' Disposes the dialog on the paths where it was not already disposed and cleared.
		frmProfileDialog?.Dispose()
	End Sub

    ''' <summary>
    ''' DBMS_OUTPUT のバッファを取得し、結果タブの先頭に追加します。
    ''' </summary>
    ''' <param name="tabpResult">取得した出力を追加する先</param>
	Private Sub GetOutputBuffer(ByVal tabpResult As ResultTabPage)
        Dim strOutput As String = ""
        Dim buffer_cmd As OracleCommand = Common.Cmd
        Try
            buffer_cmd.CommandText = "dbms_output.get_line"
            buffer_cmd.Parameters.Add("line", OracleType.VarChar, 255)
            buffer_cmd.Parameters("line").Direction = ParameterDirection.Output
            buffer_cmd.Parameters.Add("status", OracleType.Int16)
            buffer_cmd.Parameters("status").Direction = ParameterDirection.Output
            buffer_cmd.CommandType = CommandType.StoredProcedure
            Do
                buffer_cmd.ExecuteNonQuery()
                ' Status 0 means a line was returned; any other value ends the loop.
                If buffer_cmd.Parameters("status").Value <> 0 Then Exit Do
                ' An empty line comes back as NULL, which ToString makes "".
                strOutput &= buffer_cmd.Parameters("line").Value.ToString.Replace(Convert.ToChar(10), Environment.NewLine).Replace(Convert.ToChar(13) & Environment.NewLine, Environment.NewLine) & Environment.NewLine
            Loop
        Catch ex As Exception
            Common.ShowError(ex, "")
        Finally
            ' The parameters are cleared even on error, so the next command on the shared
            ' Common.Cmd starts with none.
            buffer_cmd.Parameters.Clear()
            buffer_cmd.CommandType = CommandType.Text
        End Try
        ' Runs even after an exception has stopped the loop, so the lines read before the failure
        ' are kept.
        tabpResult.ResultText = strOutput & tabpResult.ResultText
        buffer_cmd = Nothing
	End Sub

	''' <summary>
	''' Gives the runs table its typed columns and the matching column styles. Widths are measured
	''' once with the grid's font at this point, and ApplyCurrentFont does not measure them again.
	''' </summary>
	Private Sub InitializeDatagridMasterColumns()
		Dim oGraphics As Graphics = datagridRuns.CreateGraphics

		datagridRuns.DataSource = dataMasterRun
		' No new row, as for the units grid (InitializeDatagridDetailColumns).
		dataMasterRun.DefaultView.AllowNew = False
		With Me.dsTableStyleRuns
			.RowHeaderWidth = 17
			.MappingName = "runs"
			.SelectionBackColor = Common.SelectionColor
			.SelectionForeColor = Color.Black
		End With
		With Me.dataMasterRun.Columns
			.Add("runid")
			' Int64 so that the double-click handler can cast column 0 to Long.
			.Item("runid").DataType = System.Type.GetType("System.Int64")

			.Add("run_date")
			.Item("run_date").DataType = System.Type.GetType("System.DateTime")

			.Add("run_comment")

			.Add("run_owner")

			.Add("run_total_time")
			.Item("run_total_time").DataType = System.Type.GetType("System.Double")

			.Add("run_comment1")
		End With
		' Column 0 of the grid, hidden by width 0 further down, so that datagridRuns.Item(row, 0)
		' reads the run id.
		Dim RunID As New System.Windows.Forms.DataGridTextBoxColumn
		With RunID
			.MappingName = "runid"
		End With

		Dim RunDateTime As New TextColumn
		With RunDateTime
			.MappingName = "run_date"
			.HeaderText = "実行日時"
			' Sized from a sample that has the format's shape, plus 16 pixels; a measured width of
			' 120.3 gives Ceiling 121, and 121 + 16 = 137.
			.Width = Convert.ToInt32(Math.Ceiling(oGraphics.MeasureString("9999/99/99 99:99:99", datagridRuns.Font).Width) + 16)
            .Format = "yyyy/MM/dd HH:mm:ss"
		End With

		Dim RunComment As New TextColumn
		With RunComment
			.MappingName = "run_comment"
			.HeaderText = "コメント"
		End With

		Dim RunOwner As New TextColumn
		With RunOwner
			.MappingName = "run_owner"
			.HeaderText = "実行ユーザー"
		End With

		Dim RunTotalTime As New NumberColumn
		With RunTotalTime
			.MappingName = "run_total_time"
			.HeaderText = "実行時間(milli sec)"
			.Width = Convert.ToInt32(Math.Ceiling(oGraphics.MeasureString("実行時間(milli sec)", datagridRuns.Font).Width) + 16)
			' With DecimalPlaces "2" the format is "N2", so 1234.5 is shown as 1,234.50.
			.Format = "N" & AppGlobals.DecimalPlaces
		End With

		Dim RunComment1 As New TextColumn
		With RunComment1
			.MappingName = "run_comment1"
			.HeaderText = "備考"
		End With

		' Columns appear in the order they are added, which keeps RunID at index 0.
		With dsTableStyleRuns.GridColumnStyles
			.Add(RunID)
			.Add(RunDateTime)
			.Add(RunComment)
			.Add(RunOwner)
			.Add(RunTotalTime)
			.Add(RunComment1)
		End With

		RunID.Width = 0
		With RunComment
			' Doubles the comment column's width, the table style's preferred width while it has none
			' of its own (Mono leaves -1 there, which doubled would hide the column).
			.Width = CType(If(.Width < 0, dsTableStyleRuns.PreferredColumnWidth, .Width) * 2, Integer)
		End With

		datagridRuns.TableStyles.Add(dsTableStyleRuns)
	End Sub

	''' <summary>
	''' Reloads every run, using the SQL stored under "/sqls/runs/sql". It is called from the
	''' refresh menu, when the runs tab is selected, and after the profiler tables are cleared.
	''' </summary>
	Private Sub LoadRunsList()
		Dim sqlwRunsProc As String = "/sqls/runs/sql"

		Common.Cmd.CommandText = Common.GetSql(sqlwRunsProc)
		' Adds no parameters of its own, so it expects Common.Cmd to have none left over from
		' earlier calls.
		Me.mdataReader = Common.Cmd.ExecuteReader
		' Old rows are dropped so that a refresh never duplicates runs. The grid is unbound while the
		' table fills: Mono's DataGrid fails on the first row added to a bound, empty table.
		datagridRuns.DataSource = Nothing
		Me.dataMasterRun.Clear()
		Dim drRun As DataRow
		With Me.mdataReader
			While .Read
				drRun = Me.dataMasterRun.NewRow
				drRun.Item("runid") = .Item("runid")
				drRun.Item("run_date") = .Item("run_date")
				drRun.Item("run_comment") = .Item("run_comment")
				drRun.Item("run_owner") = .Item("run_owner")
				' Stored times are divided by AppGlobals.TimeUnitDivisor to match the milliseconds header.
				drRun.Item("run_total_time") = .Item("run_total_time") / AppGlobals.TimeUnitDivisor
				drRun.Item("run_comment1") = .Item("run_comment1")
				Me.dataMasterRun.Rows.Add(drRun)
			End While
			' The reader is closed here because Common.Cmd is used again right after.
			.Close()
			.Dispose()
		End With
		datagridRuns.DataSource = dataMasterRun
	End Sub

	''' <summary>
	''' Uses the row recorded by the MouseDown that starts the double-click. False means no source
	''' is saved when an old run is reopened.
	''' </summary>
	Private Sub DatagridRuns_MouseDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
		If mlngCurrentRow >= 0 Then
			Call LoadProcedures(CType(Me.datagridRuns.Item(mlngCurrentRow, 0), Long), False)
		End If
	End Sub

    Private Sub DatagridRuns_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		' グリッド上の現在の位置を取得します。
        Me.mlngCurrentRow = Me.datagridRuns.HitTest(e.X, e.Y).Row
	End Sub

	Private Sub DatagridDetail_MouseDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
		' Column 0 is tab_index; 0 means the unit got no detail tab. A stored value n is the tab
		' count after that tab was added, so its index is n - 1: with one tab already there, the
		' first unit page makes Count 2 and GotoDetail(1) selects it.
		If mlngCurrentRow >= 0 AndAlso Me.datagridUnits.Item(mlngCurrentRow, 0) > 0 Then
			Call GotoDetail(CType(Me.datagridUnits.Item(mlngCurrentRow, 0) - 1, Long))
		End If
	End Sub

	Private Sub DatagridDetail_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		' グリッド上の現在の位置を取得します。
        Me.mlngCurrentRow = Me.datagridUnits.HitTest(e.X, e.Y).Row
	End Sub

	''' <summary>
	''' tab_index and unit_number are added first and kept at width 0, so column 0 of the units grid
	''' is the tab index. The visible widths come from measuring sample strings plus a few pixels.
	''' </summary>
	Private Sub InitializeDatagridDetailColumns()
        Dim oGraphics As Graphics = datagridUnits.CreateGraphics

		Me.datagridUnits.DataSource = Me.dataMasterUnit
		' The grid is read-only, so its table offers no new row: Mono's DataGrid would otherwise
		' edit row 0 of the empty table when the grid is entered, and fail.
		Me.dataMasterUnit.DefaultView.AllowNew = False
		With Me.dsTableStyleUnits
			.RowHeaderWidth = 17
			.MappingName = "units"
			.SelectionBackColor = Common.SelectionColor
			.SelectionForeColor = Color.Black
		End With
        With Me.dataMasterUnit.Columns
            .Add("tab_index")
            .Item("tab_index").DataType = System.Type.GetType("System.Int32")
            .Add("unit_number")
            .Item("unit_number").DataType = System.Type.GetType("System.Int32")
            .Add("unit_owner")
            .Add("unit_name")
            .Add("unit_type")
            .Add("unit_timestamp")
            .Add("total_time")
            .Item("total_time").DataType = System.Type.GetType("System.Double")
        End With

		Dim UnitTabIndex As New NumberColumn
		With UnitTabIndex
			.MappingName = "tab_index"
			.Width = 0
		End With

		Dim UnitNumber As New NumberColumn
		With UnitNumber
			.MappingName = "unit_number"
			.Width = 0
		End With

		Dim UnitOwner As New TextColumn
		With UnitOwner
			.MappingName = "unit_owner"
			.HeaderText = "所有者"
			.Width = Convert.ToInt32(Math.Ceiling(oGraphics.MeasureString("<anonymous>", datagridUnits.Font).Width)) + 2
		End With

        Dim UnitName As New TextColumn
        With UnitName
            .MappingName = "unit_name"
            .HeaderText = "ユニット"
			.Width = Convert.ToInt32(Math.Ceiling(oGraphics.MeasureString("999999999999999", datagridUnits.Font).Width)) + 2
        End With

		Dim UnitType As New TextColumn
		With UnitType
			.MappingName = "unit_type"
            .HeaderText = "タイプ"
			.Width = Convert.ToInt32(Math.Ceiling(oGraphics.MeasureString("ANONYMOUS BLOCK", datagridUnits.Font).Width)) + 2
		End With

		Dim UnitTotalTime As New NumberColumn()
		With UnitTotalTime
			.MappingName = "total_time"
			.HeaderText = "実行時間(milli sec)"
			.Width = Convert.ToInt32(Math.Ceiling(oGraphics.MeasureString("実行時間(milli sec)", datagridUnits.Font).Width)) + 16
			.Format = "N" & AppGlobals.DecimalPlaces
		End With

        With Me.dsTableStyleUnits.GridColumnStyles
            .Add(UnitTabIndex)
            .Add(UnitNumber)
            .Add(UnitOwner)
            .Add(UnitName)
            .Add(UnitType)
            .Add(UnitTotalTime)
        End With
		Me.datagridUnits.TableStyles.Add(Me.dsTableStyleUnits)
	End Sub

	''' <summary>
	''' Count - 1 is fixed when the loop starts, and each RemoveAt(1) moves the next tab down to
	''' index 1. With 4 tabs it removes three and leaves tab 0.
	''' </summary>
	Private Sub ClearUnits()
		Me.dataMasterUnit.Clear()
		Dim iCount As Integer
		For iCount = 1 To Me.tabResults.TabPages.Count - 1
			Me.tabResults.TabPages.RemoveAt(1)
		Next iCount
	End Sub

	''' <summary>
	''' Loads the units of run lngCurrent into the units grid and adds a ProfilePage tab for each
	''' unit that has data. The reader stays open on Common.Cmd while the loop sets parameters on
	''' that same command and may call SaveSource.
	''' </summary>
	Private Sub LoadProcedures(ByVal lngCurrent As Long, Optional ByVal blnSaveSource As Boolean = False)
		Dim sqlwProcedure As String = "/sqls/units/sql"
        Common.Cmd.CommandText = Common.GetSql(sqlwProcedure)
		Try
            With Common.Cmd
                ' The reader is opened with rid bound, and the parameters are cleared once it is
                ' open.
                .Parameters.Add("rid", OracleType.Number).Value = lngCurrent
                Me.mdataReader = .ExecuteReader
                .Parameters.Clear()
            End With

			' Old detail tabs are removed before the new ones are added, so the tab indexes stored
			' in tab_index start from 1 again. The grid is unbound while the table fills, as in
			' LoadRunsList.
			datagridUnits.DataSource = Nothing
			Call ClearUnits()

            ' Both detail SQL texts are fetched once and passed to every page this loop builds.
            sqlwProcedure = Common.GetSql("/sqls/data/saved/sql")
            Dim sqlwAdhoc As String = Common.GetSql("/sqls/data/adhoc/sql")
            With Me.mdataReader
                While .Read
                    Dim UnitNumber As Integer = CType(.Item("unit_number"), Integer)
                    Dim UnitOwner As String = CType(.Item("unit_owner"), String)
                    Dim UnitName As String = CType(.Item("unit_name"), String)
                    If blnSaveSource Then
                        ' SaveSource skips units whose owner is "<anonymous>", because no run
                        ' number is passed here.
                        Call SaveSource(UnitOwner, UnitName, CType(.Item("unit_timestamp"), String))
                    End If
                    ' Parameters are staged again for each unit. Only rid and the bug4044091 flag
                    ' get values here; uno, owner and name are added without values.
                    With Common.Cmd.Parameters
                        .Clear()
                        .Add("rid", OracleType.Number).Value = lngCurrent
                        .Add("uno", OracleType.Number)
                        ' Unit number 2 gets only rid and uno; every other unit also gets owner,
                        ' name and the flag.
                        If UnitNumber <> 2 Then
                            .Add("owner", OracleType.VarChar)
                            .Add("name", OracleType.VarChar)
                            .Add("bug4044091", OracleType.Number)
                            If AppGlobals.Bug4044091 Then
                                ' The flag is sent as -1 when AppGlobals.Bug4044091 is set and as
                                ' 0 otherwise.
                                Common.Cmd.Parameters("bug4044091").Value = -1
                            Else
                                Common.Cmd.Parameters("bug4044091").Value = 0
                            End If
                        End If
                    End With
                    Dim drUnit As DataRow = Me.dataMasterUnit.NewRow

                    drUnit.Item("unit_number") = UnitNumber
                    drUnit.Item("unit_owner") = UnitOwner
                    drUnit.Item("unit_name") = UnitName
                    drUnit.Item("unit_type") = .Item("unit_type")
                    drUnit.Item("total_time") = .Item("total_time") / AppGlobals.TimeUnitDivisor
                    ' Holds the tab count after this unit's page was added, or 0 when no page was
                    ' kept; the detail double-click turns it back into a tab index.
                    drUnit.Item("tab_index") = Me.AddDetailedResultPage(sqlwProcedure, sqlwAdhoc, UnitNumber, UnitOwner, UnitName, CType(.Item("unit_timestamp"), String))
                    Me.dataMasterUnit.Rows.Add(drUnit)
                End While
                ' Closed through With: SaveSource clears Me.mdataReader while the loop runs.
                .Close()
            End With
        Catch ex As Exception
            ' On error the rows loaded so far stay in the table, and the Finally block binds the
            ' grid again.
            Common.ShowError(ex, "")
        Finally
            Me.mdataReader = Nothing
            Common.Cmd.Parameters.Clear()
            ' The grid is bound again on every path, including after an error.
            datagridUnits.DataSource = Me.dataMasterUnit
        End Try
    End Sub

    ''' <summary>
    ''' ユニットのソースを保存します。
    ''' </summary>
    ''' <param name="strOwner">ユニットの所有者名</param>
    ''' <param name="strName">ユニット名</param>
    ''' <param name="strTimeStamp">ユニットのタイムスタンプ</param>
    ''' <param name="lngRunNumber">無名ブロックを保存する場合の Run 番号</param>
	Private Sub SaveSource(ByVal strOwner As String, ByVal strName As String, ByVal strTimeStamp As String, Optional ByVal lngRunNumber As Long = -1)
        ' Does nothing only when the owner is "<anonymous>" and no run number is given. That is
        ' how LoadProcedures skips anonymous units, while ProfileDatabase saves the block under
        ' its run number.
        If strOwner <> "<anonymous>" Or lngRunNumber >= 0 Then
            With Common.Cmd
                Try
                    .Parameters.Clear()
                    .CommandType = CommandType.Text
                    .Parameters.Add("unit_owner", OracleType.VarChar).Value = strOwner
                    .Parameters.Add("unit_name", OracleType.VarChar).Value = strName

                    If lngRunNumber >= 0 Then
                        Dim sqlAnonymousBlock As String = "/sqls/savesource/anonymous/sql"
                        .CommandText = Common.GetSql(sqlAnonymousBlock)
                        .Parameters.Add("runid", OracleType.Number).Value = lngRunNumber
                        .Parameters.Add("unit_type", OracleType.VarChar).Value = "ANONYMOUS BLOCK"
                        .Parameters.Add("unit_timestamp", OracleType.VarChar).Value = strTimeStamp
                        .Parameters.Add("line", OracleType.Number)
                        .Parameters.Add("text", OracleType.VarChar, 4000)
                        Dim lngLineNumber As Long
                        ' One insert per editor line with 1-based numbering; a three-line block
                        ' runs the command three times, with line set to 1, 2 and 3.
                        For lngLineNumber = 0 To Me.rtxtProcedure.Lines.Length - 1
                            .Parameters("line").Value = lngLineNumber + 1
                            .Parameters("text").Value = rtxtProcedure.Lines(lngLineNumber)
                            .ExecuteNonQuery()
                        Next lngLineNumber
                    Else
                        Dim sqlStoredProcedure As String = "/sqls/savesource/stored/sql"
                        .CommandText = Common.GetSql(sqlStoredProcedure)
                        .ExecuteNonQuery()
                    End If
                    ' The commit covers everything pending on the current transaction, not only
                    ' these inserts.
                    .Transaction.Commit()
                    .Transaction = Common.Conn.BeginTransaction
                Catch oraEx As OracleException
                    ' On an Oracle error the error is shown, the work is rolled back and a fresh
                    ' transaction is opened. Other exceptions are only shown, and the current
                    ' transaction is kept.
                    Common.ShowError(oraEx, "")
                    .Transaction.Rollback()
                    .Transaction = Common.Conn.BeginTransaction
                Catch ex As Exception
                    Common.ShowError(ex, "")
                Finally
                    .Parameters.Clear()
                    Me.mdataReader = Nothing
                End Try
            End With
		End If
	End Sub

	''' <summary>
	''' Selects the result tab at the given zero-based index.
	''' </summary>
	Private Sub GotoDetail(ByVal lngCurrent As Long)
		Me.tabResults.SelectedIndex = lngCurrent
	End Sub

    ''' <summary>
    ''' Builds a ProfilePage for the unit and keeps it only if HasData is true. It returns the tab
    ''' count after adding, which is the page's 1-based position, or 0 when the page is disposed or
    ''' never built.
    ''' </summary>
    Private Function AddDetailedResultPage(ByVal strSQL As String, ByVal strSQLadhoc As String, ByVal intUnitNumber As Integer, ByVal strUnitOwner As String, ByVal strUnitName As String, ByVal strUnitTimeStamp As String) As Integer
        ' Units with the owner "<anonymous>" get a page only when their unit number is 2.
        If strUnitOwner <> "<anonymous>" Or intUnitNumber = 2 Then
            Dim tabpResult As New ProfilePage(strSQL, strSQLadhoc, intUnitNumber, strUnitOwner, strUnitName, strUnitTimeStamp)
            If tabpResult.HasData Then
                Me.tabResults.TabPages.Add(tabpResult)
                tabpResult.ResizeTextColumn()
                Return Me.tabResults.TabPages.Count			'タブの数(タブのインデックス(+1))を返します。
            Else
                tabpResult.Dispose()
            End If
        End If
        Return 0
    End Function

	Private Sub mnuViewRefreshRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Call LoadRunsList()
		Me.tabExecute.SelectedTab = Me.tabpRuns
	End Sub

	Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim About As New frmAbout
		About.ShowDialog()

        ' Applies the licence check to the toolbar again once the About dialog has closed.
        Call RestoreToolBarStatus()
	End Sub

	Private Sub mnuToolOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim Options As New frmOption
		If Options.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Reads AppGlobals.DecimalPlaces as it stands after the dialog and puts it into both
            ' total-time formats, looking each column style up by its mapping name.
            Dim numerical As DataGridTextBoxColumn = CType(datagridRuns.TableStyles.Item(0).GridColumnStyles.Item("run_total_time"), DataGridTextBoxColumn)
            numerical.Format = "N" & AppGlobals.DecimalPlaces
            numerical = CType(datagridUnits.TableStyles.Item(0).GridColumnStyles.Item("total_time"), DataGridTextBoxColumn)
            numerical.Format = "N" & AppGlobals.DecimalPlaces
			Call ApplyCurrentFont()
		End If
	End Sub

	''' <summary>
	''' Reads the options file only when the licence check passes. Each element is optional, and a
	''' missing one keeps the value already set. Only the first match of each path is used.
	''' </summary>
	Friend Sub ApplyCurrentEnvironments()
		' The current control fonts are the defaults, so Finally always has a name and size to
		' build fonts from.
		Dim sNameFrm As String = Me.datagridRuns.Font.Name
		Dim iSizeFrm As Single = Me.datagridRuns.Font.SizeInPoints
		Dim sNamePRC As String = Me.rtxtProcedure.Font.Name
		Dim iSizePRC As Single = Me.rtxtProcedure.Font.SizeInPoints
        Dim xmlOptions As XPathDocument
        Dim xpNavigator As XPathNavigator
        Dim xpNodeIterator As XPathNodeIterator
		Try
			If Common.CheckLicense(False) Then
                xmlOptions = New XPathDocument(AppGlobals.OptionFileName)
                xpNavigator = xmlOptions.CreateNavigator
                xpNodeIterator = xpNavigator.Select("/options/TabString")
                If xpNodeIterator.Count > 0 Then
                    xpNodeIterator.MoveNext()
                    ' CType throws on text that is not a number; the general handler below shows
                    ' that error, and values read before it stay in effect.
                    AppGlobals.TabWidth = CType(xpNodeIterator.Current.Value, Integer)
                End If
                xpNodeIterator = xpNavigator.Select("/options/DecimalPlaces")
                If xpNodeIterator.Count > 0 Then
                    xpNodeIterator.MoveNext()
                    AppGlobals.DecimalPlaces = xpNodeIterator.Current.Value
                End If
                xpNodeIterator = xpNavigator.Select("/options/OutputBuffer")
                If xpNodeIterator.Count > 0 Then
                    xpNodeIterator.MoveNext()
                    AppGlobals.OutputBufferSize = CType(xpNodeIterator.Current.Value, Integer)
                End If
                xpNodeIterator = xpNavigator.Select("/options/FontName")
                If xpNodeIterator.Count > 0 Then
                    xpNodeIterator.MoveNext()
                    sNameFrm = xpNodeIterator.Current.Value
                End If
                xpNodeIterator = xpNavigator.Select("/options/FontSize")
                If xpNodeIterator.Count > 0 Then
                    xpNodeIterator.MoveNext()
                    iSizeFrm = CType(xpNodeIterator.Current.Value, Single)
                End If
                xpNodeIterator = xpNavigator.Select("/options/PlFontName")
                If xpNodeIterator.Count > 0 Then
                    xpNodeIterator.MoveNext()
                    sNamePRC = xpNodeIterator.Current.Value
                End If
                xpNodeIterator = xpNavigator.Select("/options/PlFontSize")
                If xpNodeIterator.Count > 0 Then
                    xpNodeIterator.MoveNext()
                    iSizePRC = CType(xpNodeIterator.Current.Value, Single)
                End If
                xpNodeIterator = xpNavigator.Select("/options/SaveSource")
                If xpNodeIterator.Count > 0 Then
                    xpNodeIterator.MoveNext()
                    AppGlobals.SaveSource = CType(xpNodeIterator.Current.Value, Boolean)
                End If
            Else
                ' Without a licence, only the decimal places are reset. The fonts keep their
                ' current values.
                AppGlobals.DecimalPlaces = "2"
            End If
        Catch ex As FileNotFoundException
            ' A missing options file is not reported. With OptionFileName set to opt.xml, a
            ' missing C:\app\opt.xml ends with \opt.xml and stays silent, while any other missing
            ' file is shown.
            If Not ex.FileName.EndsWith(Path.DirectorySeparatorChar & AppGlobals.OptionFileName) Then
                Call Common.ShowError(ex, "")
            End If
        Catch ex As Exception
            Call Common.ShowError(ex, "")
        Finally
            xpNodeIterator = Nothing
            xpNavigator = Nothing
            xmlOptions = Nothing
            ' Both fonts are built on every path, from the values read so far or from the
            ' defaults.
            AppGlobals.GridFont = New System.Drawing.Font(sNameFrm, iSizeFrm)
            AppGlobals.EditorFont = New System.Drawing.Font(sNamePRC, iSizePRC)
        End Try
    End Sub

    ''' <summary>
    ''' Assigns the fonts built by ApplyCurrentEnvironments; column widths measured earlier are not
    ''' changed.
    ''' </summary>
    Private Sub ApplyCurrentFont()
        rtxtProcedure.Font = AppGlobals.EditorFont
        datagridRuns.Font = AppGlobals.GridFont
        datagridUnits.Font = AppGlobals.GridFont
    End Sub

#Region " TabClick "

	Private Sub tabExecute_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		' The run list is reloaded each time the tab tagged "tabpRuns" is selected.
		If Me.tabExecute.SelectedTab.Tag = "tabpRuns" Then
			Call LoadRunsList()
		End If
	End Sub

#End Region

	Private Sub mnuToolDeleteProfilerData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		If MessageBox.Show("分析データを全て削除します。" & Environment.NewLine & "よろしいですか？", "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.OK Then
			Call ClearProfilerTable()
		End If
	End Sub

	''' <summary>
	''' Drops and recreates the profiler tables with the two SQL scripts. The run list is reloaded
	''' only when the runs tab is showing, and the unit rows and extra result tabs are cleared.
	''' </summary>
	Private Sub ClearProfilerTable()
		Me.Cursor = Cursors.WaitCursor
        Call Common.ExecuteSqls("/sqls/proftab/drop/sql", "@id")
        Call Common.ExecuteSqls("/sqls/proftab/create/sql", "@id")
		If Me.tabExecute.SelectedTab Is Me.tabpRuns Then
			Call LoadRunsList()
		End If
		Call ClearUnits()
		Me.Cursor = Cursors.Default
	End Sub

	Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Common.ShowHelp(Me, "")
	End Sub

	Private Sub mnuEditUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Call EditUndo()
	End Sub

	Private Sub EditUndo()
		' The toolbar calls these edit methods directly, so each one checks the selected tab
		' itself and does not rely on the menu being disabled.
		If Me.tabExecute.SelectedTab.Tag = "tabpExecute" Then
            rtxtProcedure.Undo()
        End If
	End Sub

	Private Sub mnuEditRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Call EditRedo()
	End Sub

	Private Sub EditRedo()
		If Me.tabExecute.SelectedTab.Tag = "tabpExecute" Then
            rtxtProcedure.Redo()
        End If
	End Sub

	Private Sub mnuEditCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Call EditCut()
	End Sub

	Private Sub EditCut()
		If Me.tabExecute.SelectedTab.Tag = "tabpExecute" Then
            rtxtProcedure.Cut()
        End If
	End Sub

	Private Sub mnuEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Call EditCopy()
	End Sub

	Private Sub EditCopy()
		If Me.tabExecute.SelectedTab.Tag = "tabpExecute" Then
            rtxtProcedure.Copy()
        End If
	End Sub

	Private Sub mnuEditPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Call EditPaste()
	End Sub

	Private Sub EditPaste()
		If Me.tabExecute.SelectedTab.Tag = "tabpExecute" Then
            ' Pastes only the clipboard's plain-text format into the editor.
            rtxtProcedure.Paste(DataFormats.GetFormat(DataFormats.Text))
        End If
	End Sub

	Private Sub mnuEditSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Call EditSelectAll()
	End Sub

	Private Sub EditSelectAll()
		If Me.tabExecute.SelectedTab.Tag = "tabpExecute" Then
            With rtxtProcedure
                .SelectionStart = 0
                .SelectionLength = .TextLength
            End With
        End If
    End Sub

    Private Sub mnuEdit_Popup(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Every edit item is turned on only when the execute tab is selected.
        If Me.tabExecute.SelectedTab.Tag = "tabpExecute" Then
            Me.mnuEditUndo.Enabled = True
            Me.mnuEditRedo.Enabled = True
            Me.mnuEditCut.Enabled = True
            Me.mnuEditCopy.Enabled = True
            Me.mnuEditPaste.Enabled = True
            Me.mnuEditSelectAll.Enabled = True
        Else
            Me.mnuEditUndo.Enabled = False
            Me.mnuEditRedo.Enabled = False
            Me.mnuEditCut.Enabled = False
            Me.mnuEditCopy.Enabled = False
            Me.mnuEditPaste.Enabled = False
            Me.mnuEditSelectAll.Enabled = False
        End If
    End Sub

    Private Sub mnuView_Popup(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stored procedures are offered only on the execute tab, and refresh only on the other
        ' tabs.
        If Me.tabExecute.SelectedTab.Tag = "tabpExecute" Then
            Me.mnuViewStoredProcedures.Enabled = True
            Me.mnuViewRefreshRuns.Enabled = False
        Else
            Me.mnuViewStoredProcedures.Enabled = False
            Me.mnuViewRefreshRuns.Enabled = True
        End If
    End Sub

	Private Sub mnuViewStoredProcedures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
	End Sub

#Region " ツールバー ボタン クリック処理 "

    Private Sub tbarMain_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
        Dim ID As Object = e.Button.Tag
        ' Dispatches on the button's Tag string; a tag that matches no case does nothing.
        Select Case ID
            Case "FileOpen"
                Call OpenProcedureFile()
            Case "FileSave"
                Call SaveProcedureFile()
            Case "EditCut"
                Call EditCut()
            Case "EditCopy"
                Call EditCopy()
            Case "EditPaste"
                Call EditPaste()
            Case "EditUndo"
                Call EditUndo()
            Case "EditRedo"
                Call EditRedo()
            Case "ProfileProfile"
                Call ProfileDatabase()
		End Select
	End Sub

    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call OpenProcedureFile()
    End Sub

    ''' <summary>
    ''' An IOException shows only its message, and any other exception shows its full text. A loaded
    ''' file replaces the editor contents as plain text.
    ''' </summary>
    Private Sub OpenProcedureFile()
        Try
            If Me.openProcedure.ShowDialog = DialogResult.OK Then
                Dim strFileName As String = Me.openProcedure.FileName
                Me.rtxtProcedure.LoadFile(strFileName, RichTextBoxStreamType.PlainText)
            End If
        Catch ex As IOException
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub SaveStoredResults()
	End Sub

	Private Sub mnuFileBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
	End Sub

    Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SaveProcedureFile()
    End Sub

	Private Sub SaveProcedureFile()
		' The filter is set again before each save; PlainText writes the text without rich-text
		' formatting.
		Me.saveProc.Filter = "SQLファイル (*.sql)|*.sql|テキストファイル (*.txt)|*.txt"
		If Me.saveProc.ShowDialog = DialogResult.OK Then
			Me.rtxtProcedure.SaveFile(Me.saveProc.FileName, RichTextBoxStreamType.PlainText)
		End If
	End Sub

	Private Sub mnuFile_Popup(ByVal sender As Object, ByVal e As System.EventArgs)
		If Me.tabExecute.SelectedTab.Tag = "tabpExecute" Then
			' This only enables items. Disabling them is left to other code when there is no
			' licence.
			If Common.CheckLicense(False) Then
				Me.mnuFileOpen.Enabled = True
				Me.mnuFileSave.Enabled = True
			End If
		Else
			Me.mnuFileOpen.Enabled = False
            Me.mnuFileSave.Enabled = False
        End If
	End Sub

	''' <summary>
	''' With a licence, five items are enabled, the profiler menu and button among them. Without
	''' one, only the three toolbar items are disabled, and the profiler items are left as they are
	''' until ProfileDatabase turns them off after a run.
	''' </summary>
	Private Sub RestoreToolBarStatus()
		If Common.CheckLicense(False) Then
            Me.toolExecuteOpen.Enabled = True
            Me.toolExecuteSave.Enabled = True
            Me.toolExecuteSaveResult.Enabled = True
            Me.mnuExecuteProfiler.Enabled = True
            Me.toolExecuteProfiler.Enabled = True
        Else
            Me.toolExecuteOpen.Enabled = False
            Me.toolExecuteSave.Enabled = False
            Me.toolExecuteSaveResult.Enabled = False
        End If
    End Sub

	Private Sub mnuFileClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		' Ends the whole application, not just this form.
		Application.Exit()
	End Sub

#End Region

End Class
