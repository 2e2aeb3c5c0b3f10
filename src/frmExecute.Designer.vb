Partial Friend Class frmExecute
    Inherits System.Windows.Forms.Form

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

    Private toolExecuteOpen As System.Windows.Forms.ToolBarButton
    Private splProcedure As System.Windows.Forms.Splitter
    Private toolExecutePaste As System.Windows.Forms.ToolBarButton
    Private mnuHelpAbout As System.Windows.Forms.MenuItem
    Private mnuEditSelectAll As System.Windows.Forms.MenuItem
    Private toolExecuteSeparator2 As System.Windows.Forms.ToolBarButton
    Private mnuToolDeleteProfilerData As System.Windows.Forms.MenuItem
    Private toolExecuteSave As System.Windows.Forms.ToolBarButton
    Private ilstMain As System.Windows.Forms.ImageList
    Private toolExecuteSaveResult As System.Windows.Forms.ToolBarButton
    Private mnuEditRedo As System.Windows.Forms.MenuItem
    Private splProcedureResult As System.Windows.Forms.Splitter
    Private mnuFileBackup As System.Windows.Forms.MenuItem
    Private tabpExecute As System.Windows.Forms.TabPage
    Private saveProc As System.Windows.Forms.SaveFileDialog
    Private mnuEditSeparator1 As System.Windows.Forms.MenuItem
    Private mnuEditSeparator2 As System.Windows.Forms.MenuItem
    Private mnuExecute As System.Windows.Forms.MenuItem
    Private toolExecuteCopy As System.Windows.Forms.ToolBarButton
    Private mnuToolOptions As System.Windows.Forms.MenuItem
    Private mnuExecuteProfiler As System.Windows.Forms.MenuItem
    Private tabpUnits As System.Windows.Forms.TabPage
    Private mnuFileClose As System.Windows.Forms.MenuItem
    Private mnuToolSeparator As System.Windows.Forms.MenuItem
    Private tabExecute As System.Windows.Forms.TabControl
    Private tabResults As System.Windows.Forms.TabControl
    Private toolExecuteRedo As System.Windows.Forms.ToolBarButton
    Private mnuHelp As System.Windows.Forms.MenuItem
    Private mnuEditPaste As System.Windows.Forms.MenuItem
    Private mnuFile As System.Windows.Forms.MenuItem
    Private toolExecuteSeparator3 As System.Windows.Forms.ToolBarButton
    Private toolExecuteCut As System.Windows.Forms.ToolBarButton
    Private menuMain As System.Windows.Forms.MainMenu
    Private mnuFileOpen As System.Windows.Forms.MenuItem
    Private mnuEditUndo As System.Windows.Forms.MenuItem
    Private sbarMain As System.Windows.Forms.StatusBar
    Private mnuFileSaveResult As System.Windows.Forms.MenuItem
    Private mnuHelpSeparator As System.Windows.Forms.MenuItem
    Private toolExecuteProfiler As System.Windows.Forms.ToolBarButton
    Private tabpRuns As System.Windows.Forms.TabPage
    Private openProcedure As System.Windows.Forms.OpenFileDialog
    Private tbarMain As System.Windows.Forms.ToolBar
    Private mnuFileSave As System.Windows.Forms.MenuItem
    Private toolExecuteSeparator1 As System.Windows.Forms.ToolBarButton
    Private mnuFileSeparator2 As System.Windows.Forms.MenuItem
    Private mnuFileSeparator1 As System.Windows.Forms.MenuItem
    Private mnuViewRefreshRuns As System.Windows.Forms.MenuItem
    Private tvStoredProcedure As System.Windows.Forms.TreeView
    Private toolExecuteUndo As System.Windows.Forms.ToolBarButton
    Private mnuTool As System.Windows.Forms.MenuItem
    Private mnuView As System.Windows.Forms.MenuItem
    Private mnuViewStoredProcedures As System.Windows.Forms.MenuItem
    Private mnuHelpContents As System.Windows.Forms.MenuItem
    Private mnuEditCut As System.Windows.Forms.MenuItem
    Private mnuEdit As System.Windows.Forms.MenuItem
    Private mnuEditCopy As System.Windows.Forms.MenuItem

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
    ''' <summary>
    ''' フォームの基本的なレイアウトを定義します。
    ''' </summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmExecute))
        Me.mnuEditCopy = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuEditCut = New System.Windows.Forms.MenuItem
        Me.mnuHelpContents = New System.Windows.Forms.MenuItem
        Me.mnuViewStoredProcedures = New System.Windows.Forms.MenuItem
        Me.mnuView = New System.Windows.Forms.MenuItem
        Me.mnuTool = New System.Windows.Forms.MenuItem
        Me.toolExecuteUndo = New System.Windows.Forms.ToolBarButton
        Me.tvStoredProcedure = New System.Windows.Forms.TreeView
        Me.mnuViewRefreshRuns = New System.Windows.Forms.MenuItem
        Me.mnuFileSeparator1 = New System.Windows.Forms.MenuItem
        Me.mnuFileSeparator2 = New System.Windows.Forms.MenuItem
        Me.toolExecuteSeparator1 = New System.Windows.Forms.ToolBarButton
        Me.mnuFileSave = New System.Windows.Forms.MenuItem
        Me.tbarMain = New System.Windows.Forms.ToolBar
        Me.openProcedure = New System.Windows.Forms.OpenFileDialog
        Me.tabpRuns = New System.Windows.Forms.TabPage
        Me.toolExecuteProfiler = New System.Windows.Forms.ToolBarButton
        Me.mnuHelpSeparator = New System.Windows.Forms.MenuItem
        Me.mnuFileSaveResult = New System.Windows.Forms.MenuItem
        Me.sbarMain = New System.Windows.Forms.StatusBar
        Me.mnuEditUndo = New System.Windows.Forms.MenuItem
        Me.mnuFileOpen = New System.Windows.Forms.MenuItem
        Me.menuMain = New System.Windows.Forms.MainMenu
        Me.toolExecuteCut = New System.Windows.Forms.ToolBarButton
        Me.toolExecuteSeparator3 = New System.Windows.Forms.ToolBarButton
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuEditPaste = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.toolExecuteRedo = New System.Windows.Forms.ToolBarButton
        Me.tabResults = New System.Windows.Forms.TabControl
        Me.tabExecute = New System.Windows.Forms.TabControl
        Me.mnuToolSeparator = New System.Windows.Forms.MenuItem
        Me.mnuFileClose = New System.Windows.Forms.MenuItem
        Me.tabpUnits = New System.Windows.Forms.TabPage
        Me.mnuExecuteProfiler = New System.Windows.Forms.MenuItem
        Me.mnuToolOptions = New System.Windows.Forms.MenuItem
        Me.toolExecuteCopy = New System.Windows.Forms.ToolBarButton
        Me.mnuExecute = New System.Windows.Forms.MenuItem
        Me.mnuEditSeparator2 = New System.Windows.Forms.MenuItem
        Me.mnuEditSeparator1 = New System.Windows.Forms.MenuItem
        Me.saveProc = New System.Windows.Forms.SaveFileDialog
        Me.tabpExecute = New System.Windows.Forms.TabPage
        Me.mnuFileBackup = New System.Windows.Forms.MenuItem
        Me.splProcedureResult = New System.Windows.Forms.Splitter
        Me.mnuEditRedo = New System.Windows.Forms.MenuItem
        Me.toolExecuteSaveResult = New System.Windows.Forms.ToolBarButton
        Me.ilstMain = New System.Windows.Forms.ImageList(Me.components)
        Me.toolExecuteSave = New System.Windows.Forms.ToolBarButton
        Me.mnuToolDeleteProfilerData = New System.Windows.Forms.MenuItem
        Me.toolExecuteSeparator2 = New System.Windows.Forms.ToolBarButton
        Me.mnuEditSelectAll = New System.Windows.Forms.MenuItem
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem
        Me.toolExecutePaste = New System.Windows.Forms.ToolBarButton
        Me.splProcedure = New System.Windows.Forms.Splitter
        Me.toolExecuteOpen = New System.Windows.Forms.ToolBarButton
        Me.tabResults.SuspendLayout()
        Me.tabExecute.SuspendLayout()
        Me.tabpExecute.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuEditCopy
        '
        Me.mnuEditCopy.Index = 4
        Me.mnuEditCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.mnuEditCopy.Text = "コピー(&C)"
        AddHandler Me.mnuEditCopy.Click, AddressOf Me.mnuEditCopy_Click
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditUndo, Me.mnuEditRedo, Me.mnuEditSeparator1, Me.mnuEditCut, Me.mnuEditCopy, Me.mnuEditPaste, Me.mnuEditSeparator2, Me.mnuEditSelectAll})
        Me.mnuEdit.Text = "編集(&E)"
        AddHandler Me.mnuEdit.Popup, AddressOf Me.mnuEdit_Popup
        '
        'mnuEditCut
        '
        Me.mnuEditCut.Index = 3
        Me.mnuEditCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.mnuEditCut.Text = "切り取り(&T)"
        AddHandler Me.mnuEditCut.Click, AddressOf Me.mnuEditCut_Click
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Index = 0
        Me.mnuHelpContents.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuHelpContents.Text = "ヘルプ(&H)"
        AddHandler Me.mnuHelpContents.Click, AddressOf Me.mnuHelpContents_Click
        '
        'mnuViewStoredProcedures
        '
        Me.mnuViewStoredProcedures.Index = 0
        Me.mnuViewStoredProcedures.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnuViewStoredProcedures.Text = "オブジェクトツリーをリフレッシュ(&O)"
        Me.mnuViewStoredProcedures.Visible = False
        AddHandler Me.mnuViewStoredProcedures.Click, AddressOf Me.mnuViewStoredProcedures_Click
        '
        'mnuView
        '
        Me.mnuView.Index = 2
        Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewStoredProcedures, Me.mnuViewRefreshRuns})
        Me.mnuView.Text = "表示(&V)"
        AddHandler Me.mnuView.Popup, AddressOf Me.mnuView_Popup
        '
        'mnuTool
        '
        Me.mnuTool.Index = 4
        Me.mnuTool.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuToolOptions, Me.mnuToolSeparator, Me.mnuToolDeleteProfilerData})
        Me.mnuTool.Text = "ツール(&T)"
        '
        'toolExecuteUndo
        '
        Me.toolExecuteUndo.ImageIndex = 8
        Me.toolExecuteUndo.Tag = "EditUndo"
        Me.toolExecuteUndo.ToolTipText = "元に戻す"
        '
        'tvStoredProcedure
        '
        Me.tvStoredProcedure.Dock = System.Windows.Forms.DockStyle.Right
        Me.tvStoredProcedure.ImageIndex = -1
        Me.tvStoredProcedure.Location = New System.Drawing.Point(520, 0)
        Me.tvStoredProcedure.Name = "tvStoredProcedure"
        Me.tvStoredProcedure.SelectedImageIndex = -1
        Me.tvStoredProcedure.Size = New System.Drawing.Size(216, 147)
        Me.tvStoredProcedure.TabIndex = 4
        Me.tvStoredProcedure.Visible = False
        '
        'mnuViewRefreshRuns
        '
        Me.mnuViewRefreshRuns.Index = 1
        Me.mnuViewRefreshRuns.Shortcut = System.Windows.Forms.Shortcut.CtrlF5
        Me.mnuViewRefreshRuns.Text = "履歴をリフレッシュ(&H)"
        AddHandler Me.mnuViewRefreshRuns.Click, AddressOf Me.mnuViewRefreshRuns_Click
        '
        'mnuFileSeparator1
        '
        Me.mnuFileSeparator1.Index = 1
        Me.mnuFileSeparator1.Text = "-"
        '
        'mnuFileSeparator2
        '
        Me.mnuFileSeparator2.Index = 5
        Me.mnuFileSeparator2.Text = "-"
        '
        'toolExecuteSeparator1
        '
        Me.toolExecuteSeparator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Enabled = False
        Me.mnuFileSave.Index = 3
        Me.mnuFileSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuFileSave.Text = "保存(&S)"
        AddHandler Me.mnuFileSave.Click, AddressOf Me.mnuFileSave_Click
        '
        'tbarMain
        '
        Me.tbarMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbarMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolExecuteOpen, Me.toolExecuteSave, Me.toolExecuteSaveResult, Me.toolExecuteSeparator1, Me.toolExecuteCut, Me.toolExecuteCopy, Me.toolExecutePaste, Me.toolExecuteSeparator2, Me.toolExecuteUndo, Me.toolExecuteRedo, Me.toolExecuteSeparator3, Me.toolExecuteProfiler})
        Me.tbarMain.DropDownArrows = True
        Me.tbarMain.ImageList = Me.ilstMain
        Me.tbarMain.Location = New System.Drawing.Point(0, 0)
        Me.tbarMain.Name = "tbarMain"
        Me.tbarMain.ShowToolTips = True
        Me.tbarMain.Size = New System.Drawing.Size(744, 28)
        Me.tbarMain.TabIndex = 0
        AddHandler Me.tbarMain.ButtonClick, AddressOf Me.tbarMain_ButtonClick
        '
        'openProcedure
        '
        Me.openProcedure.DefaultExt = "sql"
        Me.openProcedure.Filter = "SQLファイル (*.sql)|*.sql|テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        Me.openProcedure.Title = "開く"
        '
        'tabpRuns
        '
        Me.tabpRuns.Location = New System.Drawing.Point(4, 21)
        Me.tabpRuns.Name = "tabpRuns"
        Me.tabpRuns.Size = New System.Drawing.Size(736, 147)
        Me.tabpRuns.TabIndex = 1
        Me.tabpRuns.Tag = "tabpRuns"
        Me.tabpRuns.Text = "履歴"
        '
        'toolExecuteProfiler
        '
        Me.toolExecuteProfiler.ImageIndex = 10
        Me.toolExecuteProfiler.Tag = "ProfileProfile"
        Me.toolExecuteProfiler.ToolTipText = "分析"
        '
        'mnuHelpSeparator
        '
        Me.mnuHelpSeparator.Index = 1
        Me.mnuHelpSeparator.Text = "-"
        '
        'mnuFileSaveResult
        '
        Me.mnuFileSaveResult.Enabled = False
        Me.mnuFileSaveResult.Index = 4
        Me.mnuFileSaveResult.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftS
        Me.mnuFileSaveResult.Text = "結果を保存(&R)"
        Me.mnuFileSaveResult.Visible = False
        '
        'sbarMain
        '
        Me.sbarMain.Location = New System.Drawing.Point(0, 471)
        Me.sbarMain.Name = "sbarMain"
        Me.sbarMain.Size = New System.Drawing.Size(744, 22)
        Me.sbarMain.TabIndex = 1
        '
        'mnuEditUndo
        '
        Me.mnuEditUndo.Index = 0
        Me.mnuEditUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.mnuEditUndo.Text = "元に戻す(&U)"
        AddHandler Me.mnuEditUndo.Click, AddressOf Me.mnuEditUndo_Click
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Enabled = False
        Me.mnuFileOpen.Index = 0
        Me.mnuFileOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuFileOpen.Text = "開く(&O)"
        AddHandler Me.mnuFileOpen.Click, AddressOf Me.mnuFileOpen_Click
        '
        'menuMain
        '
        Me.menuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuExecute, Me.mnuTool, Me.mnuHelp})
        '
        'toolExecuteCut
        '
        Me.toolExecuteCut.ImageIndex = 5
        Me.toolExecuteCut.Tag = "EditCut"
        Me.toolExecuteCut.ToolTipText = "切り取り"
        '
        'toolExecuteSeparator3
        '
        Me.toolExecuteSeparator3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileOpen, Me.mnuFileSeparator1, Me.mnuFileBackup, Me.mnuFileSave, Me.mnuFileSaveResult, Me.mnuFileSeparator2, Me.mnuFileClose})
        Me.mnuFile.Text = "ファイル(&F)"
        AddHandler Me.mnuFile.Popup, AddressOf Me.mnuFile_Popup
        '
        'mnuEditPaste
        '
        Me.mnuEditPaste.Index = 5
        Me.mnuEditPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.mnuEditPaste.Text = "貼り付け(&P)"
        AddHandler Me.mnuEditPaste.Click, AddressOf Me.mnuEditPaste_Click
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 5
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpContents, Me.mnuHelpSeparator, Me.mnuHelpAbout})
        Me.mnuHelp.Text = "ヘルプ(&H)"
        '
        'toolExecuteRedo
        '
        Me.toolExecuteRedo.ImageIndex = 9
        Me.toolExecuteRedo.Tag = "EditRedo"
        Me.toolExecuteRedo.ToolTipText = "やり直し"
        '
        'tabResults
        '
        Me.tabResults.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tabResults.Controls.Add(Me.tabpUnits)
        Me.tabResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabResults.Location = New System.Drawing.Point(0, 203)
        Me.tabResults.Multiline = True
        Me.tabResults.Name = "tabResults"
        Me.tabResults.SelectedIndex = 0
        Me.tabResults.Size = New System.Drawing.Size(744, 268)
        Me.tabResults.TabIndex = 9
        Me.tabResults.TabStop = False
        '
        'tabExecute
        '
        Me.tabExecute.Controls.Add(Me.tabpExecute)
        Me.tabExecute.Controls.Add(Me.tabpRuns)
        Me.tabExecute.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabExecute.Location = New System.Drawing.Point(0, 28)
        Me.tabExecute.Name = "tabExecute"
        Me.tabExecute.SelectedIndex = 0
        Me.tabExecute.Size = New System.Drawing.Size(744, 172)
        Me.tabExecute.TabIndex = 6
        Me.tabExecute.TabStop = False
        AddHandler Me.tabExecute.SelectedIndexChanged, AddressOf Me.tabExecute_SelectedIndexChanged
        '
        'mnuToolSeparator
        '
        Me.mnuToolSeparator.Index = 1
        Me.mnuToolSeparator.Text = "-"
        '
        'mnuFileClose
        '
        Me.mnuFileClose.Index = 6
        Me.mnuFileClose.Shortcut = System.Windows.Forms.Shortcut.AltF4
        Me.mnuFileClose.Text = "終了(&X)"
        AddHandler Me.mnuFileClose.Click, AddressOf Me.mnuFileClose_Click
        '
        'tabpUnits
        '
        Me.tabpUnits.Location = New System.Drawing.Point(4, 4)
        Me.tabpUnits.Name = "tabpUnits"
        Me.tabpUnits.Size = New System.Drawing.Size(736, 243)
        Me.tabpUnits.TabIndex = 0
        Me.tabpUnits.Tag = "tabpUnits"
        Me.tabpUnits.Text = "ユニット"
        '
        'mnuExecuteProfiler
        '
        Me.mnuExecuteProfiler.Index = 0
        Me.mnuExecuteProfiler.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.mnuExecuteProfiler.Text = "分析(&P)..."
        AddHandler Me.mnuExecuteProfiler.Click, AddressOf Me.mnuExecuteProfiler_Click
        '
        'mnuToolOptions
        '
        Me.mnuToolOptions.Index = 0
        Me.mnuToolOptions.Text = "オプション(&O)..."
        AddHandler Me.mnuToolOptions.Click, AddressOf Me.mnuToolOptions_Click
        '
        'toolExecuteCopy
        '
        Me.toolExecuteCopy.ImageIndex = 6
        Me.toolExecuteCopy.Tag = "EditCopy"
        Me.toolExecuteCopy.ToolTipText = "コピー"
        '
        'mnuExecute
        '
        Me.mnuExecute.Index = 3
        Me.mnuExecute.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExecuteProfiler})
        Me.mnuExecute.Text = "分析(&P)"
        '
        'mnuEditSeparator2
        '
        Me.mnuEditSeparator2.Index = 6
        Me.mnuEditSeparator2.Text = "-"
        '
        'mnuEditSeparator1
        '
        Me.mnuEditSeparator1.Index = 2
        Me.mnuEditSeparator1.Text = "-"
        '
        'tabpExecute
        '
        Me.tabpExecute.Controls.Add(Me.splProcedure)
        Me.tabpExecute.Controls.Add(Me.tvStoredProcedure)
        Me.tabpExecute.Location = New System.Drawing.Point(4, 21)
        Me.tabpExecute.Name = "tabpExecute"
        Me.tabpExecute.Size = New System.Drawing.Size(736, 147)
        Me.tabpExecute.TabIndex = 0
        Me.tabpExecute.Tag = "tabpExecute"
        Me.tabpExecute.Text = "実行"
        '
        'mnuFileBackup
        '
        Me.mnuFileBackup.Enabled = False
        Me.mnuFileBackup.Index = 2
        Me.mnuFileBackup.Text = "上書き保存(&S)"
        Me.mnuFileBackup.Visible = False
        AddHandler Me.mnuFileBackup.Click, AddressOf Me.mnuFileBackup_Click
        '
        'splProcedureResult
        '
        Me.splProcedureResult.Dock = System.Windows.Forms.DockStyle.Top
        Me.splProcedureResult.Location = New System.Drawing.Point(0, 200)
        Me.splProcedureResult.Name = "splProcedureResult"
        Me.splProcedureResult.Size = New System.Drawing.Size(744, 3)
        Me.splProcedureResult.TabIndex = 7
        Me.splProcedureResult.TabStop = False
        '
        'mnuEditRedo
        '
        Me.mnuEditRedo.Index = 1
        Me.mnuEditRedo.Shortcut = System.Windows.Forms.Shortcut.CtrlY
        Me.mnuEditRedo.Text = "やり直し(&R)"
        AddHandler Me.mnuEditRedo.Click, AddressOf Me.mnuEditRedo_Click
        '
        'toolExecuteSaveResult
        '
        Me.toolExecuteSaveResult.ImageIndex = 11
        Me.toolExecuteSaveResult.Tag = "SaveResult"
        Me.toolExecuteSaveResult.ToolTipText = "結果を保存"
        Me.toolExecuteSaveResult.Visible = False
        '
        'ilstMain
        '
        Me.ilstMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ilstMain.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilstMain.ImageStream = CType(resources.GetObject("ilstMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilstMain.TransparentColor = System.Drawing.Color.Transparent
        '
        'toolExecuteSave
        '
        Me.toolExecuteSave.ImageIndex = 4
        Me.toolExecuteSave.Tag = "FileSave"
        Me.toolExecuteSave.ToolTipText = "保存"
        '
        'mnuToolDeleteProfilerData
        '
        Me.mnuToolDeleteProfilerData.Index = 2
        Me.mnuToolDeleteProfilerData.Text = "分析データを削除"
        AddHandler Me.mnuToolDeleteProfilerData.Click, AddressOf Me.mnuToolDeleteProfilerData_Click
        '
        'toolExecuteSeparator2
        '
        Me.toolExecuteSeparator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'mnuEditSelectAll
        '
        Me.mnuEditSelectAll.Index = 7
        Me.mnuEditSelectAll.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.mnuEditSelectAll.Text = "すべて選択(&A)"
        AddHandler Me.mnuEditSelectAll.Click, AddressOf Me.mnuEditSelectAll_Click
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Index = 2
        Me.mnuHelpAbout.Text = "バージョン情報(&A)..."
        AddHandler Me.mnuHelpAbout.Click, AddressOf Me.mnuHelpAbout_Click
        '
        'toolExecutePaste
        '
        Me.toolExecutePaste.ImageIndex = 7
        Me.toolExecutePaste.Tag = "EditPaste"
        Me.toolExecutePaste.ToolTipText = "貼り付け"
        '
        'splProcedure
        '
        Me.splProcedure.Dock = System.Windows.Forms.DockStyle.Right
        Me.splProcedure.Location = New System.Drawing.Point(517, 0)
        Me.splProcedure.Name = "splProcedure"
        Me.splProcedure.Size = New System.Drawing.Size(3, 147)
        Me.splProcedure.TabIndex = 5
        Me.splProcedure.TabStop = False
        Me.splProcedure.Visible = False
        '
        'toolExecuteOpen
        '
        Me.toolExecuteOpen.ImageIndex = 3
        Me.toolExecuteOpen.Tag = "FileOpen"
        Me.toolExecuteOpen.ToolTipText = "開く"
        '
        'frmExecute
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(744, 493)
        Me.Controls.Add(Me.tabResults)
        Me.Controls.Add(Me.splProcedureResult)
        Me.Controls.Add(Me.tabExecute)
        Me.Controls.Add(Me.sbarMain)
        Me.Controls.Add(Me.tbarMain)
        Me.Menu = Me.menuMain
        Me.Name = "frmExecute"
        Me.Text = "frmExecute"
        Me.tabResults.ResumeLayout(False)
        Me.tabExecute.ResumeLayout(False)
        Me.tabpExecute.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
