' Login dialog that opens the shared Oracle connection in Common and checks that the DBMS_PROFILER
' package and the profiler tables can be used, offering to create any missing tables. The
' connection string is built either from the detail fields (host, port, database as SERVICE_NAME
' or SID) or from the alias text used as the Data Source. Named aliases live in svconfig.xml as
' /aliases/alias elements whose child element names come from the input controls' Tags:
' LoadAliases fills the combo at construction, ShowAliasSettings copies one alias into the
' controls, and cmdSave_Click and cmdDelete_Click rewrite the file. The mbCloseCancel flag is
' shared between cmdLogin_Click and the Closing handler, so a failed login leaves the dialog open.
' ClearPanel and AddPanelNodes walk nested panels recursively, choosing what to do by the
' control's type name.
Imports System.IO
Imports System.Data.OracleClient
Imports System.Net.Sockets
Imports System.Xml
Imports System.Xml.XPath

Friend Class frmLogin
    Inherits Form

    ''' <summary>
    ''' Each panel is made exactly as tall as the sum of its children's heights, so the stacked
    ''' controls fit without gaps. The client area then ends at the bottom of pnlButtons.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加してください。
        Dim intHeight1, intHeight2 As Integer
        Me.Icon = CType(Common.ResManager.GetObject("icon"), System.Drawing.Icon)
        Me.Text = Common.AppTitle & " - Login"
        'エイリアスの読み込み
        Me.LoadAliases()
        'Panelのサイズ指定
        Dim cont1 As Control
        For Each cont1 In Me.pnlBase.Controls
            ' For example, children of heights 20, 25 and 30 give pnlBase a height of 75.
            intHeight1 += cont1.Height
        Next
        Me.pnlBase.Height = intHeight1
        Dim cont2 As Control
        For Each cont2 In Me.pnlDetail.Controls
            intHeight2 += cont2.Height
        Next
        Me.pnlDetail.Height = intHeight2
        ' pnlInput takes the taller of the two column totals, offset by pnlBase.Top, so both
        ' columns fit.
        Me.pnlInput.Height = Me.pnlBase.Top + System.Math.Max(intHeight1, intHeight2)

        Dim szMe As System.Drawing.Size
        ' Only the height changes. The width stays as the designer left it.
        szMe.Height = Me.pnlButtons.Top + Me.pnlButtons.Height
        szMe.Width = Me.ClientSize.Width
        Me.ClientSize = szMe
        ' Save and Delete are usable only when Common.CheckLicense(False) returns True.
        If Common.CheckLicense(False) Then
            Me.cmdSave.Enabled = True
            Me.cmdDelete.Enabled = True
        Else
            Me.cmdSave.Enabled = False
            Me.cmdDelete.Enabled = False
        End If
        ' Help requests on this form are passed to frmLogin_HelpRequested, which opens login.html.
        Common.RouteHelp(Me, AddressOf frmLogin_HelpRequested)
    End Sub

    ''' <summary>
    ''' Form width restored when the detail panel is shown again by cmdDetail_Click.
    ''' </summary>
    Private Const WIN_WIDTH As Integer = 512
    ''' <summary>
    ''' A relative name, so every read and write resolves it against the process's current
    ''' directory.
    ''' </summary>
    Private Const SVCONFIG_FILE As String = "svconfig.xml"

    Private mbCloseCancel As Boolean

    ''' <summary>
    ''' Set by a failed login. cmdLogin_Click closes the dialog with OK only while it is False, and
    ''' resets it otherwise, so the next close, such as Cancel, goes through. (Mono raises Closing
    ''' as soon as a button's DialogResult is set, before its Click, so cmdLogin carries none.)
    ''' </summary>
    Private Sub frmLogin_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = Me.mbCloseCancel
        Me.mbCloseCancel = False
    End Sub

    ''' <summary>
    ''' Builds the connection string as "User=...;Password=...;Data Source=...;" from the non-empty
    ''' parts, opens it, then probes the profiler package and tables. Every failure path sets
    ''' mbCloseCancel, and the Finally block turns that into "stay open" rather than DialogResult
    ''' OK.
    ''' </summary>
    Private Sub cmdLogin_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim strConstring As String = ""
        Dim strDsn As String
        Dim strMessage As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim pname As String
            Dim profminor As OracleParameter
            Dim profmajor As OracleParameter

            ' With pnlUser disabled (see ToggleLoginPanels), no credentials enter the string and
            ' no missing-user message can arise.
            If Me.pnlUser.Enabled Then
                pname = Me.txtUser.Text.Trim
                If pname.Length > 0 Then
                    strConstring &= "User=" & pname & ";"
                Else
                    ' Each missing field adds a leading comma plus its name. The comma is dropped
                    ' later by Substring(1).
                    strMessage &= ",ユーザー"
                End If

                ' An empty password is allowed and is simply left out of the string.
                pname = txtPassword.Text.Trim
                If pname.Length > 0 Then
                    strConstring &= "Password=" & pname & ";"
                End If
            End If

            Dim strHost As String = Me.txtHostName.Text.Trim
            Dim strPort As String = Me.txtPort.Text.Trim
            Dim strDB As String = Me.txtDB.Text.Trim
            ' The detail descriptor is used only when credentials were added and both port and
            ' database are filled; the host is not checked. In every other case, including a
            ' disabled user panel, the alias text becomes the Data Source.
            If strConstring.Length > 0 And strPort.Length > 0 And strDB.Length > 0 Then
                Dim strConnectType As String
                If radioServiceName.Checked Then
                    strConnectType = "SERVICE_NAME"
                Else
                    strConnectType = "SID"
                End If
                ' For example, host h, port 1521, database orcl with Service Name checked gives
                ' (DESCRIPTION=(ADDRESS=(PROTOCOL=TCP)(HOST=h)(PORT=1521))(CONNECT_DATA=(SERVICE_NAME=orcl))).
                strDsn = "(DESCRIPTION=(ADDRESS=(PROTOCOL=TCP)(HOST=" & strHost & ")(PORT=" & strPort & "))(CONNECT_DATA=(" & strConnectType & "=" & strDB & ")))"
            Else
                strDsn = Me.cboAlias.Text.Trim
            End If
            ' When both the descriptor and the alias are empty, no Data Source is added at all.
            If strDsn.Length > 0 Then
                strConstring &= "Data Source=" & strDsn & ";"
            End If

            ' Connecting is tried only when no required field was reported missing.
            If strMessage.Length = 0 Then
                mbCloseCancel = False
                ' A session left open by a failed try is closed before the next one.
                Common.Conn?.Close()
                ' Common.Conn and Common.Cmd are replaced on each attempt, and later code uses
                ' this shared pair.
                Common.Conn = New OracleConnection(strConstring)
                Common.Conn.Open()
                Common.Cmd = New OracleCommand

                With Common.Cmd
                    .Connection = Common.Conn
                    Try
                        ' Both version numbers come back as Int16 output parameters of the
                        ' anonymous PL/SQL block.
                        profmajor = .Parameters.Add("major", OracleType.Int16)
                        profmajor.Direction = ParameterDirection.Output
                        profminor = .Parameters.Add("minor", OracleType.Int16)
                        profminor.Direction = ParameterDirection.Output

                        .CommandText = "begin DBMS_PROFILER.GET_VERSION(:major, :minor); end;"
                        .ExecuteNonQuery()
                        ' Clearing here keeps the two parameters from being bound to the count
                        ' queries that reuse the same command.
                        .Parameters.Clear()

                        ' Stored as "major.minor", for example 2 and 0 become "2.0".
                        AppGlobals.ProfilerApiVersion = profmajor.Value & "." & profminor.Value
                        ' Keeps the text before the first space of ServerVersion. If there is no
                        ' space, IndexOf gives -1 and Substring throws, which lands in the general
                        ' Exception handler.
                        Common.ServerVersion = Common.Conn.ServerVersion.Substring(0, Common.Conn.ServerVersion.IndexOf(" "))

                        '表の存在チェック
                        .CommandText = "select count(object_name) from all_objects where object_name in " & _
                                        " ('PLSQL_PROFILER_RUNS', 'PLSQL_PROFILER_UNITS', 'PLSQL_PROFILER_DATA') " & _
                                        "and owner in " & _
                                        " ('PUBLIC', ora_login_user)"

                        ' Counts the three table names owned by PUBLIC or by the login user.
                        ' Anything below 3 triggers the create prompt.
                        Dim iCnt As Integer = CType(.ExecuteScalar, Integer)

                        If iCnt < 3 Then
                            Dim diag As frmMessageBoxWithHelp = New frmMessageBoxWithHelp("PLSQL_PROFILER_%テーブルが用意されていません。" & Environment.NewLine & "作成しますか？", "PLSQL_PROFILER_%テーブルがありません", "createtable.html", 1)
                            If diag.ShowDialog() = DialogResult.OK Then
                                '表を作成
                                Common.ExecuteSqls("/sqls/proftab/create/sql", "@id")
                            Else
                                ' If the user declines, login is abandoned. Return still runs the
                                ' outer Finally, which clears the flag without setting
                                ' DialogResult, so the dialog stays open.
                                Me.mbCloseCancel = True
                                Return
                            End If
                        End If

                        .CommandText = "select count(object_name) from all_objects where object_name = 'PLSQL_PROFILER_PS_SOURCE' " & _
                                        "And owner In " & _
                                        " ('PUBLIC', ora_login_user)"

                        iCnt = CType(.ExecuteScalar, Integer)
                        ' A missing source table does not block login. Declining only turns source
                        ' saving off.
                        If iCnt = 0 Then
                            Dim diag As frmMessageBoxWithHelp = New frmMessageBoxWithHelp("ソース保存用テーブルが用意されていません。" & Environment.NewLine & "作成しますか？", "ソース保存用テーブルがありません", "createtable.html", 1)
                            ' Only the sql nodes whose id is at least 1000 are selected, so just
                            ' the source table part of the create script is used.
                            If diag.ShowDialog = DialogResult.OK Then
                                'ソース保存用表の作成
                                Common.ExecuteSqls("/sqls/proftab/create/sql[@id>=1000]", "@id")
                            Else
                                AppGlobals.SaveSourceEnabled = False
                                AppGlobals.SaveSource = False
                            End If
                        End If
                    Catch Ex As OracleException
                        ' ログインエラー画面からのキャンセルは Cancel フラグを立てる
                        mbCloseCancel = True
                        ' The package-setup dialog appears only when the message contains
                        ' PLS-00201 and, after it, DBMS_PROFILER.GET_VERSION. Any other Oracle
                        ' error shows its raw text.
                        If Ex.Message.IndexOf("PLS-00201") > 0 Then
                            If Ex.Message.IndexOf("DBMS_PROFILER.GET_VERSION", Ex.Message.IndexOf("PLS-00201")) > 0 Then
                                '' メッセージのみ、プロシージャの利用手順を含めてる
                                Dim diag As frmMessageBoxWithHelp = New frmMessageBoxWithHelp("DBMS_PROFILERパッケージが用意されていません。" & Environment.NewLine & "profload.sqlを実行してDBMS_PROFILERパッケージを作成してください。", "DBMS_PROFILERパッケージがありません", "dbsetup.html", 0)
                                diag.ShowDialog()
                            Else
                                MessageBox.Show(Ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Else
                            MessageBox.Show(Ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End Try
                End With
            Else
                ' For example, ",ユーザー" becomes "ユーザー" before the prompt text is appended.
                MessageBox.Show(strMessage.Substring(1) + "を入力してください。", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mbCloseCancel = True
            End If
        Catch Ex As OracleException
            'ログインエラー画面からのキャンセルは Cancel フラグを立てる
            MessageBox.Show(Ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' This catches failures outside the inner Try, such as Conn.Open rejecting the
            ' credentials or the descriptor.
            mbCloseCancel = True
        Catch Ex As SocketException
            ' The three listed codes show only the message. Any other code shows the full
            ' exception text with an error icon.
            Select Case Ex.ErrorCode
                Case 10060, 10061, 11001
                    MessageBox.Show("NET-" & Ex.ErrorCode & " : " & Ex.Message, "Network Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case Else
                    MessageBox.Show("NET-" & Ex.ErrorCode & " : " & Ex.ToString(), "Network Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
            mbCloseCancel = True
        Catch Ex As Exception
            MessageBox.Show(Ex.ToString)
            mbCloseCancel = True
        Finally
            Me.Cursor = Cursors.Default
            ' A set flag is consumed here, so the dialog stays open and the next close is not
            ' blocked. Otherwise DialogResult OK closes the dialog.
            If mbCloseCancel Then mbCloseCancel = False Else Me.DialogResult = DialogResult.OK
        End Try
    End Sub

    ''' <summary>
    ''' The button text shows the panel state: "&lt;" means the details are visible. Collapsing sets
    ''' the width to the panel's X plus the button width, and focus moves to the first field still
    ''' visible.
    ''' </summary>
    Private Sub cmdDetail_Click(ByVal sender As Object, ByVal e As EventArgs)
        ''表示⇔非表示のとき
        If Me.cmdDetail.Text = "<" Then
            Me.Width = Me.pnlDetail.Location.X + Me.cmdDetail.Size.Width
            Me.pnlDetail.Visible = False
            Me.cmdDetail.Text = ">"
            Me.cboAlias.Focus()
        Else
            Me.pnlDetail.Visible = True
            Me.Width = WIN_WIDTH
            Me.cmdDetail.Text = "<"
            Me.txtHostName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Adds each alias's name attribute to the combo in document order. An alias without a name
    ''' attribute adds an empty string.
    ''' </summary>
    Private Sub LoadAliases()
        Dim nav As XPathNavigator
        Dim xdoc As XPathDocument
        Dim nodes As XPathNodeIterator

        Try
            xdoc = New XPathDocument(SVCONFIG_FILE)

            nav = xdoc.CreateNavigator()
            nodes = nav.Select("/aliases/alias")

            While (nodes.MoveNext())
                cboAlias.Items.Add(nodes.Current.GetAttribute("name", ""))
            End While
        Catch ex As FileNotFoundException
            ' A missing svconfig.xml is silent, because the FileName ends with a separator
            ' followed by the file name; the list simply stays empty. Other missing files are
            ' reported.
            If Not ex.FileName.EndsWith(Path.DirectorySeparatorChar & SVCONFIG_FILE) Then
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            nodes = Nothing
            nav = Nothing
            xdoc = Nothing

        End Try
    End Sub


    '***************************************
    ' 機能：コンボボックスの選択アイテム変更時
    ' 引数：sender - 発生元
    '       e - イベントスコープ
    ' 戻値：なし
    '***************************************
    Private Sub cboAlias_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Picking an alias replaces the input fields with its saved values.
        Me.ShowAliasSettings()
    End Sub

    ''' <summary>
    ''' Clears the inputs first, which also resets the radio to Service Name. It then walks the
    ''' matching alias's child elements and maps known element names onto fields. Unknown names are
    ''' ignored, so fields missing from the alias stay blank.
    ''' </summary>
    Private Function ShowAliasSettings() As Boolean
        Dim nav As XPathNavigator
        Dim xdoc As XPathDocument
        Dim nodes As XPathNodeIterator

        xdoc = New XPathDocument(SVCONFIG_FILE)

        nav = xdoc.CreateNavigator()
        nodes = nav.Select("/aliases/alias[@name=" & NameLiteral(Me.cboAlias.Text) & "]")
        Try
            Me.ClearPanel(pnlInput)
            nodes.MoveNext()
            ' The Do...Loop While visits the first child and then each following sibling.
            nodes.Current.MoveToFirstChild()
            Do
                Select Case nodes.Current.Name
                    Case "user"
                        Me.txtUser.Text = nodes.Current.Value
                    Case "password"
                        Me.txtPassword.Text = nodes.Current.Value
                    Case "hostname"
                        Me.txtHostName.Text = nodes.Current.Value
                    Case "port"
                        Me.txtPort.Text = nodes.Current.Value
                    Case "database"
                        Me.txtDB.Text = nodes.Current.Value
                    Case "connect_data"
                        ' Any value other than "service_name" selects SID.
                        If nodes.Current.Value = "service_name" Then
                            Me.radioServiceName.Checked = True
                        Else
                            Me.radioSID.Checked = True
                        End If
                End Select
            Loop While nodes.Current.MoveToNext()
        Catch Ex As Exception
            MessageBox.Show(Ex.ToString)
        Finally
            nodes = Nothing
            nav = Nothing
            xdoc = Nothing
        End Try

    End Function

    ''' <summary>
    ''' The alias name as an XPath string, split around any apostrophe: o'test gives
    ''' concat('o', "'", 'test', '').
    ''' </summary>
    Private Shared Function NameLiteral(ByVal strName As String) As String
        ' The trailing empty argument gives concat at least two arguments even when the name has
        ' no apostrophe, for example abc gives concat('abc', '').
        Return "concat('" & strName.Replace("'", "', ""'"", '") & "', '')"
    End Function

    Private Sub cboAlias_Leave(ByVal sender As Object, ByVal e As EventArgs)
        ' Sets SelectedIndex to the exact (case-insensitive) match, or -1 when there is none.
        ' cmdDelete_Click relies on this, since it acts only when SelectedIndex is at least 0.
        Me.SelectExactItem(Me.cboAlias)
    End Sub

    Private Sub cboAlias_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Completes the typed prefix from the alias list on each key release.
        Me.AutoCompleteCombo(Me.cboAlias, e)

    End Sub

    '***************************************
    ' 機能：保存ボタンクリック時
    ' 引数：sender - 発生元
    '       e - イベントスコープ
    ' 戻値：なし
    '***************************************
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Saves the visible input panel under the alias typed in the combo. If svconfig.xml is
        ' absent, it starts from an empty aliases root and creates the file on Save.
        Dim newnode As XmlElement
        Dim xdoc As New XmlDocument
        Dim aliasnode, rootnode As XmlElement

        Try
            If Me.cboAlias.Text.Length = 0 Then
                MessageBox.Show("エイリアスを入力してください。", "保存", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            Try
                xdoc.Load(SVCONFIG_FILE)
            Catch ex As FileNotFoundException
                xdoc.LoadXml("<?xml version=""1.0""?><aliases></aliases>")
            Finally
                rootnode = xdoc.DocumentElement
                ' An existing alias, one the list holds, is removed and appended again, so it moves
                ' to the end of the file.
                If Me.cboAlias.FindStringExact(Me.cboAlias.Text) >= 0 Then
                    rootnode.RemoveChild(rootnode.SelectSingleNode("alias[@name=" & NameLiteral(Me.cboAlias.Text) & "]"))
                Else
                    Me.cboAlias.Items.Add(Me.cboAlias.Text)
                End If
                aliasnode = xdoc.CreateElement("alias")
                aliasnode.SetAttribute("name", Me.cboAlias.Text)
                ' newnode is only a working variable inside AddPanelNodes. Child elements are
                ' appended to aliasnode, and the password is never written.
                Me.AddPanelNodes(Me.pnlInput, newnode, xdoc, aliasnode)

                rootnode.AppendChild(aliasnode)
                ' The whole document is written back, so the file on disk is fully replaced.
                xdoc.Save(SVCONFIG_FILE)

                MessageBox.Show("エイリアス[ " & Me.cboAlias.Text & " ]を保存しました。", "保存", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End Try

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            newnode = Nothing
            aliasnode = Nothing
            rootnode = Nothing
            xdoc = Nothing

        End Try

    End Sub
    ''' <summary>
    ''' Appends one child element to xmleReplaceNode for each filled control, named by the control's
    ''' Tag. Disabled or hidden panels are skipped together with everything nested in them, so a
    ''' disabled user panel or a collapsed detail panel saves nothing. Type names must match
    ''' exactly, so subclasses are not matched.
    ''' </summary>
    Private Sub AddPanelNodes(ByVal pnlTarget As System.Windows.Forms.Panel, ByVal xmleAddNode As XmlElement, ByVal xmlDoc As XmlDocument, ByVal xmleReplaceNode As XmlElement)
        If pnlTarget.Enabled And pnlTarget.Visible Then
            Dim cont As Control
            Dim strName As String
            For Each cont In pnlTarget.Controls
                strName = cont.GetType.Name
                Select Case strName
                    Case "TextBox"
                        If cont.Text.Length > 0 And cont.Name <> "txtPassword" Then
                            xmleAddNode = xmlDoc.CreateElement(CType(cont.Tag, String))
                            xmleAddNode.InnerText = cont.Text
                            xmleReplaceNode.AppendChild(xmleAddNode)
                        End If
                    Case "CheckBox"
                        Dim chk As CheckBox = CType(cont, CheckBox)
                        If chk.Checked Then
                            xmleAddNode = xmlDoc.CreateElement(CType(chk.Tag, String))
                            ' Stored as the string form of True.
                            xmleAddNode.InnerText = CType(True, String)
                            xmleReplaceNode.AppendChild(xmleAddNode)
                        End If
                    Case "RadioButton"
                        Dim rad As RadioButton = CType(cont, RadioButton)
                        If rad.Checked Then
                            ' The element name comes from the panel's Tag and the text from the
                            ' checked radio's Tag, giving the pair that ShowAliasSettings reads
                            ' back as connect_data.
                            xmleAddNode = xmlDoc.CreateElement(CType(pnlTarget.Tag, String))
                            xmleAddNode.InnerText = CType(rad.Tag, String)
                            xmleReplaceNode.AppendChild(xmleAddNode)
                        End If
                    Case "ComboBox"
                        If cont.Name <> "cboAlias" Then
                            Dim cbo As ComboBox = CType(cont, ComboBox)
                            xmleAddNode = xmlDoc.CreateElement(CType(cont.Tag, String))
                            xmleAddNode.InnerText = CType(cbo.SelectedValue, String)
                            xmleReplaceNode.AppendChild(xmleAddNode)
                        End If
                    Case "Panel"
                        ' Recursion passes the same parent, so nested controls end up as flat
                        ' children of the alias element.
                        AddPanelNodes(CType(cont, Panel), xmleAddNode, xmlDoc, xmleReplaceNode)
                End Select
            Next
        End If
    End Sub

    '***************************************
    ' 機能：削除ボタンクリック時
    ' 引数：sender - 発生元
    '       e - イベントスコープ
    ' 戻値：なし
    '***************************************
    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Works only for an alias selected from the list, and only after the user confirms. It
        ' removes the element from the file, then the combo item, then clears the inputs.
        Dim xdoc As New XmlDocument
        Dim rootNode As XmlElement

        Try
            If Me.cboAlias.SelectedIndex >= 0 Then
                If MessageBox.Show("エイリアス[ " & Me.cboAlias.Text & " ]を削除します。" + Environment.NewLine + "よろしいですか？", "エイリアス削除", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                    xdoc.Load(SVCONFIG_FILE)
                    rootNode = xdoc.DocumentElement
                    With rootNode
                        .RemoveChild(.SelectSingleNode("alias[@name=" & NameLiteral(cboAlias.Text) & "]"))
                    End With

                    xdoc.Save(SVCONFIG_FILE)
                    With Me.cboAlias
                        .Items.Remove(.SelectedItem)
                    End With

                    ClearPanel(pnlInput)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            rootNode = Nothing
            xdoc = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Empties text boxes and unchecks check boxes at every nesting level. Combo boxes are left
    ''' alone, so the alias text survives.
    ''' </summary>
    Private Sub ClearPanel(ByVal pnlPanel As System.Windows.Forms.Panel)
        Dim cont As Control
        Dim strName As String
        For Each cont In pnlPanel.Controls

            strName = cont.GetType.Name
            Select Case strName
                Case "TextBox"
                    cont.Text = ""
                Case "CheckBox"
                    Dim chk As CheckBox = CType(cont, CheckBox)
                    chk.Checked = False
                Case "Panel"
                    ClearPanel(CType(cont, Panel))
            End Select

        Next
        ' The radio default is applied once, at the top-level call for pnlInput, not on each
        ' nested panel.
        If pnlPanel.Name = "pnlInput" Then
            Me.radioServiceName.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Backspace, Delete and the arrow keys are ignored, so removing text never re-appends a
    ''' completion. Otherwise the first item starting with the typed text (case-insensitive) is
    ''' completed.
    ''' </summary>
    Friend Sub AutoCompleteCombo(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        Dim index As Integer
        Dim obj As Object
        Dim appendStr As String
        Dim inputText As String
        Dim itemText As String
        Select Case e.KeyCode
            Case Keys.Back
                Exit Sub
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Delete, Keys.Down
                Exit Sub
        End Select
        inputText = cbo.Text
        index = cbo.FindString(inputText)

        If index >= 0 Then
            obj = cbo.Items.Item(index)
            itemText = cbo.GetItemText(obj)
            ' For example, typing "de" with item "devdb" sets the text to "devdb" and selects
            ' "vdb", so the next keystroke overwrites the suggestion. The typed part keeps its own
            ' casing.
            appendStr = itemText.Substring(inputText.Length)
            cbo.Text = inputText & appendStr
            cbo.SelectionStart = inputText.Length
            cbo.SelectionLength = appendStr.Length
        End If

    End Sub

    '***************************************
    ' 機能：コンボボックスのフォーカス
    ' 引数：cbo - 発生元のComboBox
    ' 戻値：なし
    '***************************************
    Friend Sub SelectExactItem(ByVal cbo As ComboBox)
        ' For example, the text "DEVDB" selects the item "devdb", while text with no exact match
        ' sets the index to -1 and clears the selection.
        Dim index As Integer
        index = cbo.FindStringExact(cbo.Text)
        cbo.SelectedIndex = index
    End Sub

    ''' <summary>
    ''' Checked disables both credential panels. cmdLogin_Click then omits User and Password, and
    ''' AddPanelNodes skips those panels when saving. The sender is read late-bound through its
    ''' Checked property.
    ''' </summary>
    Private Sub ToggleLoginPanels(ByVal sender As Object, ByVal e As EventArgs)
        If sender.Checked = True Then
            Me.pnlUser.Enabled = False
            Me.pnlPassword.Enabled = False
        Else
            Me.pnlUser.Enabled = True
            Me.pnlPassword.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the login help page for this form.
    ''' </summary>
    Private Sub frmLogin_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)
        Common.ShowHelp(Me, "login.html")
    End Sub
End Class
