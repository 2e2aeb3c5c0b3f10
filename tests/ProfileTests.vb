Imports System.Data.OracleClient
Imports System.Drawing
Imports System.IO
Imports System.Threading

''' <summary>
''' Each test queues the windows it expects with Ui.On or Ui.Answer, in the order they will appear,
''' and then runs Main. Ui takes steps strictly first in first out, and Run fails if any step is
''' never reached.
''' </summary>
Public Class ProfileTests
    Inherits InFolder

    ''' <summary>
    ''' Stored as source, this has five lines, with the put_line third and the null fourth. The
    ''' tests read those rows by index 2 and 3.
    ''' </summary>
    Private Const P1 As String = "create or replace procedure p1 is" & vbLf & "begin" & vbLf & _
            "  dbms_output.put_line('in p1');" & vbLf & "  null;" & vbLf & "end;"
    ''' <summary>
    ''' The empty put_line is expected back as an empty line in the output, between hello and the
    ''' text that P1 prints.
    ''' </summary>
    Private Const Block As String = "begin" & vbLf & "  dbms_output.put_line('hello');" & vbLf & "  dbms_output.put_line('');" & vbLf & "  p1;" & vbLf & _
            "  dbms_output.put_line('bye');" & vbLf & "end;"

    ''' <summary>Runs statements on the stand-in as SCOTT on db1, as a person would in SQL*Plus.</summary>
    Friend Shared Sub Sql(ParamArray statements() As String)
        ' Each call opens a session of its own, apart from the program's connection, and closes it
        ' once every statement has run.
        Dim conn As New OracleConnection("User=scott;Password=tiger;Data Source=db1;")
        conn.Open()
        For Each text As String In statements
            Dim cmd As New OracleCommand With {.Connection = conn, .CommandText = text}
            cmd.ExecuteNonQuery()
        Next
        conn.Close()
    End Sub

    ''' <summary>
    ''' The combo's text is set directly, as if typed, so no list selection or key handler runs.
    ''' </summary>
    Friend Shared Sub FillLogin(ByVal f As frmLogin, ByVal user As String, ByVal aliasName As String)
        Ui.Find(Of TextBox)(f, "txtUser").Text = user
        Ui.Find(Of ComboBox)(f, "cboAlias").Text = aliasName
    End Sub

    ''' <summary>Logs in as SCOTT on db1 through Main, creating the tables when offered, then works in the main window.</summary>
    Friend Shared Sub InMainWindow(ByVal work As Action(Of frmExecute), Optional ByVal createTables As Boolean = True)
        ' All steps are queued before Run. The order is the login, then the table-creation
        ' question if asked for, then the main window.
        Ui.On(Of frmLogin)(Sub(f)
                               FillLogin(f, "scott", "db1")
                               Ui.Click(f, "&Login")
                           End Sub)
        ' Pass False when this question will not appear. Otherwise the queued step is never
        ' reached and Run fails with steps not reached.
        If createTables Then Ui.On(Of frmMessageBoxWithHelp)(Sub(f) Ui.Click(f, "&OK"))
        Ui.On(Of frmExecute)(Sub(f)
                                 work(f)
                                 ' work runs inside the main window's message loop through Ui's
                                 ' BeginInvoke. Closing the window afterwards lets Main and Run
                                 ' return.
                                 f.Close()
                             End Sub)
        Ui.Run(AddressOf Common.Main)
    End Sub

    ''' <summary>Profiles the block as the menu does, naming the run; the messages after it, such as the unlicensed notice, go into seen.</summary>
    Friend Shared Sub Profile(ByVal f As frmExecute, ByVal text As String, ByVal seen As List(Of String), Optional ByVal saveSource As Boolean = True, Optional ByVal messages As Integer = 1)
        ' The dialog step and the message answers are queued before ProfileDatabase is called,
        ' because that call shows them modally. Ui's timer answers them while the call is still
        ' running.
        Ui.On(Of frmRunName)(Sub(d)
                                 d.txtRunComment.Text = "first"
                                 d.chkSaveSource.Checked = saveSource
                                 Ui.Click(d, "&OK")
                             End Sub)
        ' Each Answer adds one box's text to seen and clicks OK. The default of 1 covers the
        ' notice after a run.
        For i As Integer = 1 To messages
            Ui.Answer(seen)
        Next
        Editor(f).Text = text
        ' ProfileDatabase is private, so it is invoked by name, as its menu handler would call it.
        Ui.Invoke(f, "ProfileDatabase")
    End Sub

    Friend Shared Function Editor(ByVal f As frmExecute) As RichTextBox
        Return CType(Ui.Field(f, "rtxtProcedure"), RichTextBox)
    End Function

    Friend Shared Function Results(ByVal f As frmExecute) As TabControl
        Return CType(Ui.Field(f, "tabResults"), TabControl)
    End Function

    Private Shared Function TabTexts(ByVal f As frmExecute) As String()
        ' The tabs come in order: the units tab, then one tab per profiled unit, then the output
        ' tab.
        Return (From p As TabPage In Results(f).TabPages Select p.Text).ToArray
    End Function

    Private Shared Function PageRows(ByVal page As TabPage) As DataRow()
        ' Select with no filter returns every row of the page's table, so row indexes match source
        ' line numbers minus one.
        Return CType(Ui.Field(page, "dtData"), DataTable).Select()
    End Function

    ''' <summary>Shows the runs tab, as a click on it does, and double-clicks the run's row.</summary>
    Private Shared Sub OpenRun(ByVal f As frmExecute, ByVal row As Integer)
        ' Index 1 of tabExecute is the runs tab.
        Dim tabs As TabControl = CType(Ui.Field(f, "tabExecute"), TabControl)
        tabs.SelectedIndex = 1
        ' Column 1 of the given run's row is the cell that gets clicked.
        DoubleClickRow(f, "datagridRuns", "DatagridRuns", row, 1)
    End Sub

    Private Shared Sub DoubleClickRow(ByVal f As frmExecute, ByVal grid As String, ByVal handler As String, ByVal row As Integer, ByVal column As Integer)
        ' The point is 2 px inside the cell, so the hit test falls in the cell and not on its
        ' border.
        Dim cell As Rectangle = CType(Ui.Field(f, grid), DataGrid).GetCellBounds(row, column)
        Ui.Invoke(f, handler & "_MouseDown", Nothing, New MouseEventArgs(MouseButtons.Left, 2, cell.X + 2, cell.Y + 2, 0))
        ' The double-click handler gets EventArgs.Empty, which carries no position. The MouseDown
        ' before it is what places the row.
        Ui.Invoke(f, handler & "_MouseDoubleClick", Nothing, EventArgs.Empty)
    End Sub

    <Test> Public Sub ProfilingABlockShowsItsOutputUnitsAndLinesFromTheSavedSource()
        ' P1 must exist before the block runs, because the block calls it.
        Sql(P1)
        Dim tabs() As String = Nothing, output As String = Nothing, units As Integer, shown As Integer
        Dim p1Line3 As DataRow = Nothing, reopened() As DataRow = Nothing
        Dim seen As New List(Of String)
        InMainWindow(Sub(f)
                         Profile(f, Block, seen)
                         tabs = TabTexts(f)
                         ' The output tab is always the last one.
                         output = CType(Results(f).TabPages(tabs.Length - 1), ResultTabPage).ResultText
                         units = CType(Ui.Field(f, "dataMasterUnit"), DataTable).Rows.Count
                         ' Tab 2 is P1's tab, and row index 2 is its third source line.
                         p1Line3 = PageRows(Results(f).TabPages(2))(2)
                         shown = CType(Ui.Field(Results(f).TabPages(2), "dgData"), DataGrid).VisibleRowCount
                         ' Changed after the run: the run keeps the source it saved.
                         Thread.Sleep(1100)
                         ' Only the fourth line changes, so reopened(3) shows whether the reopened
                         ' run reads the saved source or the current one.
                         Sql(P1.Replace("null;", "null; null;"))
                         ' Row 0 is the only run, because each test has a database folder of its
                         ' own.
                         OpenRun(f, 0)
                         reopened = PageRows(Results(f).TabPages(2))
                     End Sub)
        ' Only the block and P1 get tabs. The start and stop blocks counted among the four units
        ' get none.
        Assert.That(tabs, Iz.EqualTo({"ユニット", "[2]<anonymous>", "[3]SCOTT.P1", "実行結果"}))
        Assert.That(output, Iz.EqualTo("hello" & vbLf & vbLf & "in p1" & vbLf & "bye" & vbLf))
        Assert.That(units, Iz.EqualTo(4), "start block, the block, P1, stop block")
        Assert.That(p1Line3("text"), Iz.EqualTo("  dbms_output.put_line('in p1');"))
        Assert.That(p1Line3("total_occur"), Iz.EqualTo(1))
        Assert.That(shown, Iz.EqualTo(5), "the detail grid shows the unit's lines")
        Assert.That(reopened(3)("text"), Iz.EqualTo("  null;"))
        Assert.That(seen.Count, Iz.EqualTo(1), "the unlicensed notice after a run")
    End Sub

    ''' <summary>How many of the grid's pixels, as Mono draws it, are red.</summary>
    Private Shared Function RedPixels(ByVal grid As DataGrid) As Integer
        ' The bitmap matches the grid's size, so DrawToBitmap renders the whole grid, headers
        ' included.
        Using picture As New Bitmap(grid.Width, grid.Height)
            grid.DrawToBitmap(picture, New Rectangle(Point.Empty, grid.Size))
            For x As Integer = 0 To picture.Width - 1
                For y As Integer = 0 To picture.Height - 1
                    Dim c As Color = picture.GetPixel(x, y)
                    ' Only strong reds count. For example, (255, 0, 0) counts, but (255, 128, 128)
                    ' does not. The function's implicit result variable starts at 0 and is the
                    ' count returned.
                    If c.R > 200 AndAlso c.G < 80 AndAlso c.B < 80 Then RedPixels += 1
                Next
            Next
        End Using
    End Function

    <Test> Public Sub AnUnsavedUnitChangedAfterTheRunShowsItsCurrentSourceInRed()
        Sql(P1)
        Dim before, after As Integer
        Dim text As Object = Nothing
        InMainWindow(Sub(f)
                         ' With source saving off, the run keeps no text, so reopening it must
                         ' show P1's current source.
                         Profile(f, Block, New List(Of String), saveSource:=False)
                         Results(f).SelectedIndex = 1
                         ' Measured before P1 changes, this gives the baseline of 0.
                         before = RedPixels(CType(Ui.Field(Results(f).TabPages(1), "dgData"), DataGrid))
                         Thread.Sleep(1100)
                         Sql(P1.Replace("null;", "null; null;"))
                         OpenRun(f, 0)
                         ' After reopening, this page holds P1's lines, as its fourth row shows
                         ' the doubled null.
                         Dim page As TabPage = Results(f).TabPages(1)
                         ' The page is selected before it is drawn, as a person would view it.
                         Results(f).SelectedTab = page
                         after = RedPixels(CType(Ui.Field(page, "dgData"), DataGrid))
                         text = PageRows(page)(3)("text")
                     End Sub)
        Assert.That(before, Iz.EqualTo(0), "the unchanged unit is not drawn in red")
        Assert.That(after, Iz.GreaterThan(50), "the changed unit's lines are drawn in red")
        Assert.That(text, Iz.EqualTo("  null; null;"))
    End Sub

    <Test> Public Sub AnEmptyEditorAndAnEmptyCommentAreRefused()
        Dim seen As New List(Of String)
        Dim stillOpen As Boolean
        InMainWindow(Sub(f)
                         ' This answers the refusal of the empty editor, which comes before any
                         ' run-name dialog.
                         Ui.Answer(seen)
                         Ui.Invoke(f, "ProfileDatabase")
                         ' OK with an empty comment raises the second message, answered by the
                         ' next line.
                         Ui.On(Of frmRunName)(Sub(d) Ui.Click(d, "&OK"))
                         Ui.Answer(seen)
                         ' This step can only match if the dialog is still the top window after
                         ' the refusal. Cancel then ends this second ProfileDatabase call without
                         ' a run.
                         Ui.On(Of frmRunName)(Sub(d)
                                                  stillOpen = True
                                                  Ui.Click(d, "&Cancel")
                                              End Sub)
                         Editor(f).Text = Block
                         ' These steps were queued during the work step and are taken by the timer
                         ' while this call's dialog is modal.
                         Ui.Invoke(f, "ProfileDatabase")
                     End Sub)
        Assert.That(seen.Count, Iz.EqualTo(2))
        Assert.That(seen(0), Does.StartWith("プロシージャが入力されていません。"))
        Assert.That(seen(1), Does.StartWith("コメントが記入されていません。"))
        Assert.That(stillOpen)
    End Sub

    <Test> Public Sub AnErrorInTheBlockShowsItsOraTextInTheOutputTab()
        Dim output As String = Nothing
        InMainWindow(Sub(f)
                         Profile(f, "begin" & vbLf & "  dbms_output.put_line('x');" & vbLf & "  nosuch;" & vbLf & "end;", New List(Of String))
                         ' On a failed block, the error goes to the output tab, which is still the
                         ' last tab.
                         output = CType(Results(f).TabPages(Results(f).TabCount - 1), ResultTabPage).ResultText
                     End Sub)
        Assert.That(output, Does.StartWith("ORA-06550: line 3, column 3:" & vbLf & "PLS-00201: identifier 'NOSUCH' must be declared"))
    End Sub

    <Test> Public Sub ASourceThatCannotBeSavedIsReported()
        ' The cached licensed state suppresses the notice, so both expected messages are errors.
        StartTests.Licensed()
        Sql(P1)
        Dim seen As New List(Of String)
        InMainWindow(Sub(f)
                         ' Readable, as the saved source is read, but refusing new rows.
                         Sql("alter table plsql_profiler_ps_source rename to kept_source", "create view plsql_profiler_ps_source as select * from kept_source")
                         ' Two messages are expected: one for the block's source and one for P1's.
                         Profile(f, "begin" & vbLf & "  p1;" & vbLf & "end;", seen, messages:=2)
                     End Sub)
        Assert.That(seen, Has.All.StartWith("ORA-"), "the block's source and P1's")
    End Sub

    <Test> Public Sub TheRunsTabListsRunsAndAUnitsRowGoesToItsTab()
        Sql(P1)
        Dim runs As Integer, selected As Integer = -1
        InMainWindow(Sub(f)
                         Profile(f, Block, New List(Of String))
                         ' The units are cleared, so what follows shows only what reopening the
                         ' run loads.
                         Ui.Invoke(f, "ClearUnits")
                         OpenRun(f, 0)
                         runs = CType(Ui.Field(f, "dataMasterRun"), DataTable).Rows.Count
                         ' The tab is set to 0 first, so any change to 2 comes from the
                         ' double-click.
                         Results(f).SelectedIndex = 0
                         ' Row 2 of the units grid is P1's, and this grid's handlers are named
                         ' DatagridDetail, not after the grid.
                         DoubleClickRow(f, "datagridUnits", "DatagridDetail", 2, 2)
                         selected = Results(f).SelectedIndex
                     End Sub)
        Assert.That(runs, Iz.EqualTo(1))
        Assert.That(selected, Iz.EqualTo(2), "P1's row goes to P1's tab")
    End Sub

    <Test> Public Sub DeletingTheProfilerDataEmptiesRunsAndUnitsAndBothGridsTakeAClick()
        Dim seen As New List(Of String)
        Dim runs As Integer = -1, shown As Integer = -1
        InMainWindow(Sub(f)
                         Profile(f, "begin" & vbLf & "  null;" & vbLf & "end;", seen)
                         Dim units As DataGrid = CType(Ui.Field(f, "datagridUnits"), DataGrid)
                         ' The point is taken while row 1 exists. After the delete it lands where
                         ' no row is left, and clicking there must raise no error.
                         Dim unitRow As Point = units.GetCellBounds(1, 1).Location + New Size(2, 2)
                         CType(Ui.Field(f, "tabExecute"), TabControl).SelectedIndex = 1
                         ' This answers the delete confirmation.
                         Ui.Answer(seen)
                         Ui.Invoke(f, "mnuToolDeleteProfilerData_Click", Nothing, EventArgs.Empty)
                         runs = CType(Ui.Field(f, "dataMasterRun"), DataTable).Rows.Count
                         shown = units.VisibleRowCount
                         Ui.ClickAt(units, unitRow)
                         ' The runs grid is clicked at the same point after the delete.
                         Ui.ClickAt(CType(Ui.Field(f, "datagridRuns"), DataGrid), unitRow)
                     End Sub)
        Assert.That(runs, Iz.EqualTo(0))
        Assert.That(shown, Iz.EqualTo(0), "the units grid shows no rows")
        Assert.That(seen.Count, Iz.EqualTo(2), "the notice after the run and the confirmation; no error")
    End Sub

    <Test> Public Sub AboutShowsTheDatabaseBannerAndTheProfilerVersion()
        Dim text As String = Nothing
        InMainWindow(Sub(f)
                         Ui.On(Of frmAbout)(Sub(a)
                                                ' The label's first line is the database banner and
                                                ' its last line the profiler version, joined by
                                                ' Environment.NewLine.
                                                text = a.lblDB.Text
                                                Ui.Click(a, "OK")
                                            End Sub)
                         Ui.Invoke(f, "mnuHelpAbout_Click", Nothing, EventArgs.Empty)
                     End Sub)
        Assert.That(text, Does.StartWith("Oracle Database stand-in Release 10.2.0.1.0"))
        Assert.That(text, Does.EndWith(Environment.NewLine & "PL/SQL Profiler API Version 2.0"))
    End Sub
End Class

Public Class LoginTests
    Inherits InFolder

    ''' <summary>
    ''' Each answer clicks one frmMessageBoxWithHelp button, in the given order, after the login.
    ''' </summary>
    Private Shared Sub LogIn(ByVal fill As Action(Of frmLogin), ParamArray answers() As String)
        Ui.On(Of frmLogin)(Sub(f)
                               fill(f)
                               Ui.Click(f, "&Login")
                           End Sub)
        For Each answer As String In answers
            ' The text is copied into a local, so each queued lambda keeps its own button.
            Dim button As String = answer
            Ui.On(Of frmMessageBoxWithHelp)(Sub(d) Ui.Click(d, button))
        Next
    End Sub

    Private Shared Sub ByHost(ByVal f As frmLogin, ByVal database As String, ByVal sid As Boolean)
        Ui.Find(Of TextBox)(f, "txtUser").Text = "scott"
        Ui.Find(Of TextBox)(f, "txtHostName").Text = "dbhost"
        Ui.Find(Of TextBox)(f, "txtPort").Text = "1521"
        Ui.Find(Of TextBox)(f, "txtDB").Text = database
        ' The radio button decides whether txtDB is read as a SID or as a service name.
        Ui.Find(Of RadioButton)(f, If(sid, "radioSID", "radioServiceName")).Checked = True
    End Sub

    <Test> Public Sub LoggingInByHostPortAndServiceNameOrSidReachesThatDatabase()
        ' Main runs once per connect type. Each pass closes the main window so Run can return.
        For Each sid As Boolean In {False, True}
            Dim database As String = If(sid, "XE", "ORCL")
            ' OK creates the tables on the new database.
            LogIn(Sub(f) ByHost(f, database, sid), "&OK")
            Ui.On(Of frmExecute)(Sub(f) f.Close())
            Ui.Run(AddressOf Common.Main)
            ' Reaching a database leaves a file named after it in the test's folder.
            Assert.That(File.Exists(Path.Combine(Folder, database & ".db")), database)
        Next
    End Sub

    <Test> Public Sub CancellingTheTablesKeepsTheLoginOpen()
        ' Cancel on the tables question must bring the login back. Then the next step's Cancel
        ' ends Main.
        LogIn(Sub(f) ByHost(f, "ORCL", False), "&Cancel")
        Ui.On(Of frmLogin)(Sub(f) Ui.Click(f, "&Cancel"))
        Ui.Run(AddressOf Common.Main)
        Dim conn As New OracleConnection("User=scott;Data Source=ORCL")
        conn.Open()
        Dim count As New OracleCommand With {.Connection = conn, .CommandText = "select count(*) from all_objects where object_name like 'PLSQL_PROFILER%'"}
        ' No object named like the profiler's tables exists, so declining created none.
        Assert.That(count.ExecuteScalar, Iz.EqualTo(0))
        conn.Close()
    End Sub

    <Test> Public Sub AliasesAreListedFilledAndCompletedAndSavedWithoutThePasswordOrDeleted()
        StartTests.Licensed()
        ' The file holds one alias, dev01, which connects by SID to XE.
        File.WriteAllText(Path.Combine(Folder, "svconfig.xml"), "<?xml version=""1.0""?><aliases>" & _
                "<alias name=""dev01""><user>scott</user><hostname>dbhost</hostname><port>1521</port><database>XE</database><connect_data>sid</connect_data></alias></aliases>")
        Dim items() As Object = Nothing, filled() As String = Nothing, completed As String = Nothing, seen As New List(Of String)
        Dim reloaded As String = Nothing
        Ui.On(Of frmLogin)(Sub(f)
                               Dim names As ComboBox = Ui.Find(Of ComboBox)(f, "cboAlias")
                               items = names.Items.Cast(Of Object).ToArray
                               names.Text = "de"
                               ' Typing de and releasing E completes to dev01, with the untyped
                               ' rest v01 selected.
                               Ui.Invoke(f, "cboAlias_KeyUp", names, New KeyEventArgs(Keys.E))
                               completed = names.Text & "|" & names.SelectedText
                               ' Choosing the alias fills the user, the database and the SID radio
                               ' from the file.
                               names.SelectedIndex = 0
                               filled = {Ui.Find(Of TextBox)(f, "txtUser").Text, Ui.Find(Of TextBox)(f, "txtDB").Text, CStr(Ui.Find(Of RadioButton)(f, "radioSID").Checked)}
                               ' The list selection is cleared, so the text becomes a new alias
                               ' name. The apostrophe tests quoting in the saved XML.
                               names.SelectedIndex = -1
                               names.Text = "o'test"
                               Ui.Invoke(f, "cboAlias_Leave", names, EventArgs.Empty)
                               Ui.Find(Of TextBox)(f, "txtUser").Text = "scott"
                               Ui.Find(Of TextBox)(f, "txtPassword").Text = "tiger"
                               Ui.Click(f, "保存(&S)")
                           End Sub)
        ' This answers the message shown after the first save.
        Ui.Answer(seen)
        Ui.On(Of frmLogin)(Sub(f)
                               ' After saving, o'test is index 1 and dev01 index 0.
                               Ui.Find(Of ComboBox)(f, "cboAlias").SelectedIndex = 1
                               reloaded = Ui.Find(Of TextBox)(f, "txtUser").Text
                               Ui.Click(f, "保存(&S)")
                           End Sub)
        Ui.Answer(seen)
        Ui.On(Of frmLogin)(Sub(f)
                               ' Deleting dev01 asks a question first, which is the third answered
                               ' message.
                               Ui.Find(Of ComboBox)(f, "cboAlias").SelectedIndex = 0
                               Ui.Click(f, "削除")
                           End Sub)
        Ui.Answer(seen)
        Ui.On(Of frmLogin)(Sub(f) Ui.Click(f, "&Cancel"))
        Ui.Run(AddressOf Common.Main)
        Assert.That(items, Iz.EqualTo({"dev01"}))
        Assert.That(filled, Iz.EqualTo({"scott", "XE", "True"}))
        Assert.That(completed, Iz.EqualTo("dev01|v01"))
        Dim kept As String = File.ReadAllText(Path.Combine(Folder, "svconfig.xml"))
        Dim saved As New Xml.XmlDocument
        saved.LoadXml(kept)
        Assert.That(reloaded, Iz.EqualTo("scott"))
        ' The name is in double quotes in the XPath, so the apostrophe needs no escape.
        Assert.That(saved.SelectNodes("/aliases/alias[@name=""o'test""]/user").Cast(Of Xml.XmlNode).Single.InnerText, Iz.EqualTo("scott"))
        ' The saved file must hold neither the deleted alias nor the typed password.
        Assert.That(kept, Does.Not.Contain("dev01").And.Not.Contain("tiger"))
        Assert.That(seen.Count, Iz.EqualTo(3), "saved twice, then the question before deleting")
    End Sub

    <Test> Public Sub DecliningOnlyTheSourceTableTurnsSavingSourceOff()
        ' Before login, this runs the create statements whose @id is below 1000, read from
        ' Common.SqlNavigator. Login then asks only about what is left, which Cancel declines.
        ProfileTests.Sql((From n As Xml.XPath.XPathNavigator In Common.SqlNavigator.Select("/sqls/proftab/create/sql[@id<1000]") Select n.Value).ToArray)
        Dim saveEnabled As Boolean = True
        LogIn(Sub(f) ProfileTests.FillLogin(f, "scott", "db1"), "&Cancel")
        Ui.On(Of frmExecute)(Sub(f)
                                 ' The flag is read while the main window is open, after login has
                                 ' set it.
                                 saveEnabled = AppGlobals.SaveSourceEnabled
                                 f.Close()
                             End Sub)
        Ui.Run(AddressOf Common.Main)
        Assert.That(saveEnabled, Iz.False)
    End Sub
End Class
