Imports System.IO
Imports System.Xml

''' <summary>The jobs that need no database, in the main window and its dialogs.</summary>
Public Class WorkTests
    Inherits InFolder

    ''' <summary>Answers Mono's file dialog with this file and its OK button.</summary>
    Private Shared Sub AnswerFileDialog(ByVal file As String, ByVal button As String)
        ' Mono's dialog is found as the next Form to appear, so it must be set up before the menu
        ' call that opens it. The name field is the first editable combo box, because a
        ' DropDownList box cannot take typed text. The button is pressed only after the name is
        ' set.
        Ui.On(Of Form)(Sub(d)
                           Dim name As ComboBox = (From c As ComboBox In d.Controls.OfType(Of ComboBox)()
                                                   Where c.DropDownStyle <> ComboBoxStyle.DropDownList).First
                           name.Text = file
                           Ui.Click(d, button)
                       End Sub)
    End Sub

    ''' <summary>
    ''' No StartTests.Licensed call is made here, so the dialog opens in its unlicensed state. The
    ''' values are copied out inside the handler because the dialog is gone once the menu call
    ''' returns.
    ''' </summary>
    <Test> Public Sub UnlicensedOptionsShowTheSettingsWithOkDisabledAndCancelWritesNothing()
        Dim okEnabled As Boolean = True
        Dim places As Decimal, buffer As Decimal, saveSource As Boolean
        ProfileTests.InMainWindow(Sub(f)
                                      Ui.On(Of frmOption)(Sub(o)
                                                              okEnabled = Ui.Find(Of Button)(o, "cmdOK").Enabled
                                                              places = Ui.Find(Of NumericUpDown)(o, "nudDecimalPlaces").Value
                                                              buffer = Ui.Find(Of NumericUpDown)(o, "nudOutputBuffer").Value
                                                              saveSource = Ui.Find(Of CheckBox)(o, "chkSaveSource").Checked
                                                              Ui.Click(o, "&Cancel")
                                                          End Sub)
                                      ' The handler above is registered first, and this menu call
                                      ' that shows the options dialog comes last in the block.
                                      Ui.Invoke(f, "mnuToolOptions_Click", Nothing, EventArgs.Empty)
                                  End Sub)
        Assert.That(okEnabled, Iz.False)
        ' Both defaults are checked in one assert: 2 decimal places and an output buffer of 20000.
        Assert.That({places, buffer}, Iz.EqualTo({2D, 20000D}))
        Assert.That(saveSource)
        ' Cancel must leave no option.xml in the test folder. This also shows that opening the
        ' dialog alone writes nothing.
        Assert.That(File.Exists(Path.Combine(Folder, "option.xml")), Iz.False)
    End Sub

    <Test> Public Sub OptionsOkWritesOptionXmlAppliesItAndTheNextStartReadsItBack()
        ' With a licence the OK button is usable, so this time the settings can be saved.
        StartTests.Licensed()
        Dim format As String = Nothing, seen As New List(Of String)
        ProfileTests.InMainWindow(Sub(f)
                                      ' A file that cannot be read is reported and written anew.
                                      File.WriteAllText(Path.Combine(Folder, "option.xml"), "<options>")
                                      ' Two settings are changed away from their defaults, 2
                                      ' places and SaveSource on, so that each change can be seen
                                      ' in the written file and after the restart.
                                      Ui.On(Of frmOption)(Sub(o)
                                                              Ui.Find(Of NumericUpDown)(o, "nudDecimalPlaces").Value = 4
                                                              Ui.Find(Of CheckBox)(o, "chkSaveSource").Checked = False
                                                              Ui.Click(o, "&OK")
                                                          End Sub)
                                      ' Exactly one message is expected, the report about the
                                      ' unreadable option.xml. Its text goes into seen, and the
                                      ' count is checked below.
                                      Ui.Answer(seen)
                                      Ui.Invoke(f, "mnuToolOptions_Click", Nothing, EventArgs.Empty)
                                      ' The run time column shows how the new places are applied
                                      ' at once. With 4 places its format becomes "N4", so a total
                                      ' of 1.5 would show with four decimals, as 1.5000.
                                      format = CType(CType(Ui.Field(f, "datagridRuns"), DataGrid).TableStyles(0).GridColumnStyles("run_total_time"), DataGridTextBoxColumn).Format
                                  End Sub)
        Assert.That(format, Iz.EqualTo("N4"))
        Assert.That(seen.Count, Iz.EqualTo(1))
        Dim written As New XmlDocument
        written.Load(Path.Combine(Folder, "option.xml"))
        ' The file is read back with XPath from the root options element, and each setting is its
        ' own child element stored as text.
        Assert.That(written.SelectSingleNode("/options/DecimalPlaces").InnerText, Iz.EqualTo("4"))
        Assert.That(written.SelectSingleNode("/options/SaveSource").InnerText, Iz.EqualTo("False"))

        ' The globals are set back to other values, so only reading option.xml at the next start
        ' can bring back "4" and False.
        AppGlobals.DecimalPlaces = "2"
        AppGlobals.SaveSource = True
        ' The second start reuses the tables made by the first. Refresh only gives the window
        ' something to do before it closes.
        ProfileTests.InMainWindow(Sub(f) f.Refresh(), createTables:=False)
        Assert.That(AppGlobals.DecimalPlaces, Iz.EqualTo("4"))
        Assert.That(AppGlobals.SaveSource, Iz.False)
    End Sub

    <Test> Public Sub TheOptionsFontButtonsLieInsideTheDialogAndTakeAFontFromTheFontDialog()
        Dim outside As New List(Of String)
        Dim shown As String = Nothing
        ProfileTests.InMainWindow(Sub(f)
                                      Ui.On(Of frmOption)(Sub(o)
                                                              For Each name As String In {"cmdPlFontExt", "cmdFontExt"}
                                                                  Dim b As Button = Ui.Find(Of Button)(o, name)
                                                                  ' The button's rectangle is taken to screen
                                                                  ' coordinates and then into the dialog's client
                                                                  ' coordinates, so it is compared with the dialog's
                                                                  ' visible area and not with its own parent panel.
                                                                  If Not o.ClientRectangle.Contains(o.RectangleToClient(b.RectangleToScreen(b.ClientRectangle))) Then outside.Add(name)
                                                              Next
                                                              Dim fontButton As Button = Ui.Find(Of Button)(o, "cmdFontExt")
                                                              ' The click lands at the button's centre by integer
                                                              ' division. For example, a 75 by 23 button is
                                                              ' clicked at (37, 11).
                                                              Ui.ClickAt(fontButton, New Drawing.Point(fontButton.Width \ 2, fontButton.Height \ 2))
                                                          End Sub)
                                      ' Mono's font dialog: the size list takes 14.
                                      Ui.On(Of Form)(Sub(d)
                                                         ' The size list is picked by its content, the first
                                                         ' ListBox that holds "14", rather than by its
                                                         ' position among the controls.
                                                         d.Controls.OfType(Of ListBox)().First(Function(l) l.Items.Contains("14")).SelectedItem = "14"
                                                         Ui.Click(d, "OK")
                                                     End Sub)
                                      Ui.On(Of frmOption)(Sub(o)
                                                              shown = Ui.Find(Of TextBox)(o, "txtFont").Text
                                                              Ui.Click(o, "&Cancel")
                                                          End Sub)
                                      Ui.Invoke(f, "mnuToolOptions_Click", Nothing, EventArgs.Empty)
                                  End Sub)
        Assert.That(outside, Iz.Empty, "the ... buttons lie inside the dialog")
        ' Only the end of the text is checked, since the font name in front of the size depends on
        ' the machine.
        Assert.That(shown, Does.EndWith(", 14pt"))
    End Sub

    <Test> Public Sub RegisteringRefusesAnEmptyNameAndAWrongCode()
        Dim seen As New List(Of String)
        Dim stillOpen As Boolean
        ProfileTests.InMainWindow(Sub(f)
                                      ' The About dialog's register button opens the licence form.
                                      ' The first OK is pressed with both fields left empty.
                                      Ui.On(Of frmAbout)(Sub(a) a.cmdRegist.PerformClick())
                                      Ui.On(Of frmLicense)(Sub(l) Ui.Click(l, "OK"))
                                      ' This first message is the one expected for the empty name.
                                      Ui.Answer(seen)
                                      Ui.On(Of frmLicense)(Sub(l)
                                                               Ui.Find(Of TextBox)(l, "txtName").Text = "someone"
                                                               ' The name is now filled in so the name check
                                                               ' passes. The code is chosen to fail, which gives a
                                                               ' second, different message.
                                                               Ui.Find(Of TextBox)(l, "txtCode").Text = "0000"
                                                               Ui.Click(l, "OK")
                                                           End Sub)
                                      Ui.Answer(seen)
                                      Ui.On(Of frmLicense)(Sub(l)
                                                               ' This handler only runs if the licence form is
                                                               ' still showing after the wrong code. That proves a
                                                               ' refusal does not close it.
                                                               stillOpen = True
                                                               Ui.Click(l, "Cancel")
                                                           End Sub)
                                      Ui.On(Of frmAbout)(Sub(a) Ui.Click(a, "OK"))
                                      Ui.Invoke(f, "mnuHelpAbout_Click", Nothing, EventArgs.Empty)
                                  End Sub)
        Assert.That(seen.Count, Iz.EqualTo(2))
        Assert.That(seen(0), Iz.Not.EqualTo(seen(1)), "a message for the name, another for the code")
        Assert.That(stillOpen)
        ' No file matching *.ora may appear beside the test assembly after both refusals.
        Assert.That(Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.ora"), Iz.Empty)
    End Sub

    <Test> Public Sub EditingWorksOnTheEditorFromMenuAndToolbarAndTheMenusFollowTheTab()
        Dim texts As New List(Of String)
        Dim onRuns, onEditor As Boolean
        ProfileTests.InMainWindow(Sub(f)
                                      Dim editor As RichTextBox = ProfileTests.Editor(f)
                                      editor.Text = "abc def"
                                      ' The text is selected, copied from the toolbar, and then
                                      ' pasted at the end. This yields "abc defabc def", and undo
                                      ' and redo should move between that and "abc def".
                                      Ui.Invoke(f, "mnuEditSelectAll_Click", Nothing, EventArgs.Empty)
                                      Ui.Invoke(f, "tbarMain_ButtonClick", Nothing, New ToolBarButtonClickEventArgs(CType(Ui.Field(f, "toolExecuteCopy"), ToolBarButton)))
                                      editor.Select(editor.TextLength, 0)
                                      Ui.Invoke(f, "mnuEditPaste_Click", Nothing, EventArgs.Empty)
                                      texts.Add(editor.Text)
                                      Ui.Invoke(f, "mnuEditUndo_Click", Nothing, EventArgs.Empty)
                                      texts.Add(editor.Text)
                                      Ui.Invoke(f, "mnuEditRedo_Click", Nothing, EventArgs.Empty)
                                      texts.Add(editor.Text)
                                      ' The first four characters are selected, "abc " with its
                                      ' space, so cutting them leaves "defabc def".
                                      editor.Select(0, 4)
                                      Ui.Invoke(f, "mnuEditCut_Click", Nothing, EventArgs.Empty)
                                      texts.Add(editor.Text)
                                      Dim tabs As TabControl = CType(Ui.Field(f, "tabExecute"), TabControl)
                                      ' Tab 1 is the runs tab. The popup handlers are invoked so
                                      ' that they recompute which items are enabled before the
                                      ' items are read.
                                      tabs.SelectedIndex = 1
                                      Ui.Invoke(f, "mnuEdit_Popup", Nothing, EventArgs.Empty)
                                      Ui.Invoke(f, "mnuView_Popup", Nothing, EventArgs.Empty)
                                      ' onRuns is true only if something is wrong: Paste is still
                                      ' on, or refreshing the runs is off. That is why it is
                                      ' asserted False.
                                      onRuns = CType(Ui.Field(f, "mnuEditPaste"), MenuItem).Enabled OrElse Not CType(Ui.Field(f, "mnuViewRefreshRuns"), MenuItem).Enabled
                                      tabs.SelectedIndex = 0
                                      Ui.Invoke(f, "mnuEdit_Popup", Nothing, EventArgs.Empty)
                                      Ui.Invoke(f, "mnuView_Popup", Nothing, EventArgs.Empty)
                                      ' On the editor tab the reverse must hold: Paste is on and
                                      ' refreshing the runs is off.
                                      onEditor = CType(Ui.Field(f, "mnuEditPaste"), MenuItem).Enabled AndAlso Not CType(Ui.Field(f, "mnuViewRefreshRuns"), MenuItem).Enabled
                                  End Sub)
        Assert.That(texts, Iz.EqualTo({"abc defabc def", "abc def", "abc defabc def", "defabc def"}))
        Assert.That(onRuns, Iz.False, "on the runs tab Edit is off and refreshing the runs is on")
        Assert.That(onEditor)
    End Sub

    <Test> Public Sub OpenAndSaveMoveTheBlockThroughAFile()
        StartTests.Licensed()
        Dim source As String = Path.Combine(Folder, "block.sql")
        ' The block uses bare line feeds, and the editor must keep them exactly as they were, as
        ' the assert on opened shows.
        File.WriteAllText(source, "begin" & vbLf & "  null;" & vbLf & "end;")
        Dim opened As String = Nothing, fileOpenEnabled As Boolean
        ProfileTests.InMainWindow(Sub(f)
                                      Ui.Invoke(f, "mnuFile_Popup", Nothing, EventArgs.Empty)
                                      fileOpenEnabled = CType(Ui.Field(f, "mnuFileOpen"), MenuItem).Enabled
                                      ' The answer to the Open dialog is queued before the menu
                                      ' call that shows it. The same is done for Save below.
                                      AnswerFileDialog(source, "Open")
                                      Ui.Invoke(f, "mnuFileOpen_Click", Nothing, EventArgs.Empty)
                                      opened = ProfileTests.Editor(f).Text
                                      ProfileTests.Editor(f).Text = "begin" & vbLf & "  p1;" & vbLf & "end;"
                                      AnswerFileDialog(Path.Combine(Folder, "saved.sql"), "Save")
                                      Ui.Invoke(f, "mnuFileSave_Click", Nothing, EventArgs.Empty)
                                  End Sub)
        Assert.That(fileOpenEnabled)
        Assert.That(opened, Iz.EqualTo("begin" & vbLf & "  null;" & vbLf & "end;"))
        ' TrimEnd lets the save add trailing line breaks, while the three lines themselves must
        ' match exactly.
        Assert.That(File.ReadAllText(Path.Combine(Folder, "saved.sql")).TrimEnd, Iz.EqualTo("begin" & vbLf & "  p1;" & vbLf & "end;"))
    End Sub

    <Test> Public Sub ExitEndsTheProgram()
        ' The handlers follow the order the windows appear: the login form, then a message box
        ' after logging in, then the main window, whose Close menu item ends it.
        Ui.On(Of frmLogin)(Sub(f)
                               ProfileTests.FillLogin(f, "scott", "db1")
                               Ui.Click(f, "&Login")
                           End Sub)
        Ui.On(Of frmMessageBoxWithHelp)(Sub(f) Ui.Click(f, "&OK"))
        Ui.On(Of frmExecute)(Sub(f) Ui.Invoke(f, "mnuFileClose_Click", Nothing, EventArgs.Empty))
        ' Common.Main runs the whole start-up path. Once it returns, no form may still be visible.
        Ui.Run(AddressOf Common.Main)
        Assert.That((From f As Form In Application.OpenForms Where f.Visible).Count, Iz.EqualTo(0))
    End Sub

    <Test> Public Sub TheInputBoxReturnsTheTrimmedTextOnOkAndNothingOnCancel()
        Dim answers As New List(Of String)
        Ui.On(Of frmInputBox)(Sub(b)
                                  Ui.Find(Of TextBox)(b, "txtInput").Text = "  run 1  "
                                  Ui.Click(b, "&OK")
                              End Sub)
        ' Two handlers are queued, one for each box in the order they open. The first box gets
        ' padded text and OK, and the second gets Cancel.
        Ui.On(Of frmInputBox)(Sub(b) Ui.Click(b, "&Cancel"))
        Ui.Run(Sub()
                   answers.Add(New frmInputBox().ShowInputBox("name?"))
                   ' The second box gets "kept" as its default, yet Cancel must still give the
                   ' empty string, not that default.
                   answers.Add(New frmInputBox().ShowInputBox("name?", , "kept"))
               End Sub)
        Assert.That(answers, Iz.EqualTo({"run 1", ""}))
    End Sub
End Class
