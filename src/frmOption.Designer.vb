Partial Friend Class frmOption
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナが生成したコード "

    Private WithEvents tabpView As System.Windows.Forms.TabPage
    Private WithEvents cmdFontExt As System.Windows.Forms.Button
    Private WithEvents lblOutputBuffer As System.Windows.Forms.Label
    Private WithEvents chkBug4044091 As System.Windows.Forms.CheckBox
    Private WithEvents dlgFont As System.Windows.Forms.FontDialog
    Private WithEvents lblTab As System.Windows.Forms.Label
    Private WithEvents nudOutputBuffer As System.Windows.Forms.NumericUpDown
    Private WithEvents txtPlFont As System.Windows.Forms.TextBox
    Private WithEvents lblPlFont As System.Windows.Forms.Label
    Private WithEvents tabpAdvanced As System.Windows.Forms.TabPage
    Private WithEvents lblBug4044091 As System.Windows.Forms.Label
    Private WithEvents grpOracleButs As System.Windows.Forms.GroupBox
    Private WithEvents grpResult As System.Windows.Forms.GroupBox
    Private WithEvents radioTab2 As System.Windows.Forms.RadioButton
    Private WithEvents cmdPlFontExt As System.Windows.Forms.Button
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents grpExecute As System.Windows.Forms.GroupBox
    Private WithEvents pnlTab As System.Windows.Forms.Panel
    Private WithEvents radioTab4 As System.Windows.Forms.RadioButton
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents tabOption As System.Windows.Forms.TabControl
    Private WithEvents radioTab8 As System.Windows.Forms.RadioButton
    Private WithEvents nudDecimalPlaces As System.Windows.Forms.NumericUpDown
    Private WithEvents lblDecimalPlaces As System.Windows.Forms.Label
    Private WithEvents chkSaveSource As System.Windows.Forms.CheckBox
    Private WithEvents lblFont As System.Windows.Forms.Label
    Private WithEvents txtFont As System.Windows.Forms.TextBox
    Private WithEvents lblSaveSource As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblSaveSource = New System.Windows.Forms.Label
        Me.txtFont = New System.Windows.Forms.TextBox
        Me.lblFont = New System.Windows.Forms.Label
        Me.chkSaveSource = New System.Windows.Forms.CheckBox
        Me.lblDecimalPlaces = New System.Windows.Forms.Label
        Me.nudDecimalPlaces = New System.Windows.Forms.NumericUpDown
        Me.radioTab8 = New System.Windows.Forms.RadioButton
        Me.tabOption = New System.Windows.Forms.TabControl
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.radioTab4 = New System.Windows.Forms.RadioButton
        Me.pnlTab = New System.Windows.Forms.Panel
        Me.grpExecute = New System.Windows.Forms.GroupBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdPlFontExt = New System.Windows.Forms.Button
        Me.radioTab2 = New System.Windows.Forms.RadioButton
        Me.grpResult = New System.Windows.Forms.GroupBox
        Me.grpOracleButs = New System.Windows.Forms.GroupBox
        Me.lblBug4044091 = New System.Windows.Forms.Label
        Me.tabpAdvanced = New System.Windows.Forms.TabPage
        Me.lblPlFont = New System.Windows.Forms.Label
        Me.txtPlFont = New System.Windows.Forms.TextBox
        Me.nudOutputBuffer = New System.Windows.Forms.NumericUpDown
        Me.lblTab = New System.Windows.Forms.Label
        Me.dlgFont = New System.Windows.Forms.FontDialog
        Me.chkBug4044091 = New System.Windows.Forms.CheckBox
        Me.lblOutputBuffer = New System.Windows.Forms.Label
        Me.cmdFontExt = New System.Windows.Forms.Button
        Me.tabpView = New System.Windows.Forms.TabPage
        CType(Me.nudDecimalPlaces, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOption.SuspendLayout()
        Me.pnlTab.SuspendLayout()
        Me.grpExecute.SuspendLayout()
        Me.grpResult.SuspendLayout()
        Me.grpOracleButs.SuspendLayout()
        Me.tabpAdvanced.SuspendLayout()
        CType(Me.nudOutputBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpView.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSaveSource
        '
        Me.lblSaveSource.Location = New System.Drawing.Point(24, 80)
        Me.lblSaveSource.Name = "lblSaveSource"
        Me.lblSaveSource.Size = New System.Drawing.Size(88, 24)
        Me.lblSaveSource.TabIndex = 13
        Me.lblSaveSource.Text = "実行時のソースを保存する(&S)"
        Me.lblSaveSource.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFont
        '
        Me.txtFont.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFont.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtFont.Location = New System.Drawing.Point(120, 48)
        Me.txtFont.Name = "txtFont"
        Me.txtFont.ReadOnly = True
        Me.txtFont.Size = New System.Drawing.Size(209, 19)
        Me.txtFont.TabIndex = 7
        Me.txtFont.TabStop = False
        Me.txtFont.Text = "MS UI Gothic, 9pt"
        '
        'lblFont
        '
        Me.lblFont.Location = New System.Drawing.Point(16, 48)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(96, 16)
        Me.lblFont.TabIndex = 5
        Me.lblFont.Text = "フォント(&F)"
        Me.lblFont.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkSaveSource
        '
        Me.chkSaveSource.Checked = True
        Me.chkSaveSource.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSaveSource.Location = New System.Drawing.Point(120, 80)
        Me.chkSaveSource.Name = "chkSaveSource"
        Me.chkSaveSource.Size = New System.Drawing.Size(16, 24)
        Me.chkSaveSource.TabIndex = 14
        Me.chkSaveSource.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDecimalPlaces
        '
        Me.lblDecimalPlaces.Location = New System.Drawing.Point(16, 24)
        Me.lblDecimalPlaces.Name = "lblDecimalPlaces"
        Me.lblDecimalPlaces.Size = New System.Drawing.Size(96, 16)
        Me.lblDecimalPlaces.TabIndex = 5
        Me.lblDecimalPlaces.Text = "小数部の桁数(&P)"
        Me.lblDecimalPlaces.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'nudDecimalPlaces
        '
        Me.nudDecimalPlaces.Location = New System.Drawing.Point(120, 24)
        Me.nudDecimalPlaces.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudDecimalPlaces.Name = "nudDecimalPlaces"
        Me.nudDecimalPlaces.Size = New System.Drawing.Size(72, 19)
        Me.nudDecimalPlaces.TabIndex = 6
        Me.nudDecimalPlaces.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDecimalPlaces.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'radioTab8
        '
        Me.radioTab8.Location = New System.Drawing.Point(192, 8)
        Me.radioTab8.Name = "radioTab8"
        Me.radioTab8.Size = New System.Drawing.Size(32, 16)
        Me.radioTab8.TabIndex = 13
        Me.radioTab8.Text = "8"
        '
        'tabOption
        '
        Me.tabOption.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabOption.Controls.Add(Me.tabpView)
        Me.tabOption.Controls.Add(Me.tabpAdvanced)
        Me.tabOption.Location = New System.Drawing.Point(0, 0)
        Me.tabOption.Name = "tabOption"
        Me.tabOption.SelectedIndex = 0
        Me.tabOption.Size = New System.Drawing.Size(387, 296)
        Me.tabOption.TabIndex = 0
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(288, 312)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'radioTab4
        '
        Me.radioTab4.Checked = True
        Me.radioTab4.Location = New System.Drawing.Point(152, 8)
        Me.radioTab4.Name = "radioTab4"
        Me.radioTab4.Size = New System.Drawing.Size(32, 16)
        Me.radioTab4.TabIndex = 12
        Me.radioTab4.TabStop = True
        Me.radioTab4.Text = "4"
        '
        'pnlTab
        '
        Me.pnlTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTab.Controls.Add(Me.radioTab8)
        Me.pnlTab.Controls.Add(Me.radioTab4)
        Me.pnlTab.Controls.Add(Me.radioTab2)
        Me.pnlTab.Controls.Add(Me.lblTab)
        Me.pnlTab.Location = New System.Drawing.Point(8, 232)
        Me.pnlTab.Name = "pnlTab"
        Me.pnlTab.Size = New System.Drawing.Size(361, 32)
        Me.pnlTab.TabIndex = 12
        Me.pnlTab.Visible = False
        '
        'grpExecute
        '
        Me.grpExecute.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpExecute.Controls.Add(Me.lblSaveSource)
        Me.grpExecute.Controls.Add(Me.nudOutputBuffer)
        Me.grpExecute.Controls.Add(Me.lblOutputBuffer)
        Me.grpExecute.Controls.Add(Me.lblPlFont)
        Me.grpExecute.Controls.Add(Me.cmdPlFontExt)
        Me.grpExecute.Controls.Add(Me.txtPlFont)
        Me.grpExecute.Controls.Add(Me.chkSaveSource)
        Me.grpExecute.Location = New System.Drawing.Point(8, 16)
        Me.grpExecute.Name = "grpExecute"
        Me.grpExecute.Size = New System.Drawing.Size(361, 120)
        Me.grpExecute.TabIndex = 8
        Me.grpExecute.TabStop = False
        Me.grpExecute.Text = "PL/SQL実行"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(200, 312)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        '
        'cmdPlFontExt
        '
        Me.cmdPlFontExt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPlFontExt.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPlFontExt.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPlFontExt.Location = New System.Drawing.Point(329, 24)
        Me.cmdPlFontExt.Name = "cmdPlFontExt"
        Me.cmdPlFontExt.Size = New System.Drawing.Size(19, 19)
        Me.cmdPlFontExt.TabIndex = 9
        Me.cmdPlFontExt.Text = "..."
        '
        'radioTab2
        '
        Me.radioTab2.Location = New System.Drawing.Point(112, 8)
        Me.radioTab2.Name = "radioTab2"
        Me.radioTab2.Size = New System.Drawing.Size(32, 16)
        Me.radioTab2.TabIndex = 11
        Me.radioTab2.Text = "2"
        '
        'grpResult
        '
        Me.grpResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpResult.Controls.Add(Me.lblDecimalPlaces)
        Me.grpResult.Controls.Add(Me.txtFont)
        Me.grpResult.Controls.Add(Me.cmdFontExt)
        Me.grpResult.Controls.Add(Me.lblFont)
        Me.grpResult.Controls.Add(Me.nudDecimalPlaces)
        Me.grpResult.Location = New System.Drawing.Point(8, 144)
        Me.grpResult.Name = "grpResult"
        Me.grpResult.Size = New System.Drawing.Size(361, 88)
        Me.grpResult.TabIndex = 9
        Me.grpResult.TabStop = False
        Me.grpResult.Text = "結果リスト"
        '
        'grpOracleButs
        '
        Me.grpOracleButs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOracleButs.Controls.Add(Me.lblBug4044091)
        Me.grpOracleButs.Controls.Add(Me.chkBug4044091)
        Me.grpOracleButs.Location = New System.Drawing.Point(8, 16)
        Me.grpOracleButs.Name = "grpOracleButs"
        Me.grpOracleButs.Size = New System.Drawing.Size(361, 72)
        Me.grpOracleButs.TabIndex = 4
        Me.grpOracleButs.TabStop = False
        Me.grpOracleButs.Text = "Oracle不具合対応"
        '
        'lblBug4044091
        '
        Me.lblBug4044091.Location = New System.Drawing.Point(16, 24)
        Me.lblBug4044091.Name = "lblBug4044091"
        Me.lblBug4044091.Size = New System.Drawing.Size(96, 24)
        Me.lblBug4044091.TabIndex = 4
        Me.lblBug4044091.Text = "トリガの不具合(&T)"
        Me.lblBug4044091.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tabpAdvanced
        '
        Me.tabpAdvanced.Controls.Add(Me.grpOracleButs)
        Me.tabpAdvanced.Location = New System.Drawing.Point(4, 21)
        Me.tabpAdvanced.Name = "tabpAdvanced"
        Me.tabpAdvanced.Size = New System.Drawing.Size(379, 271)
        Me.tabpAdvanced.TabIndex = 1
        Me.tabpAdvanced.Text = "拡張"
        '
        'lblPlFont
        '
        Me.lblPlFont.Location = New System.Drawing.Point(16, 24)
        Me.lblPlFont.Name = "lblPlFont"
        Me.lblPlFont.Size = New System.Drawing.Size(96, 16)
        Me.lblPlFont.TabIndex = 8
        Me.lblPlFont.Text = "フォント(&F)"
        Me.lblPlFont.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPlFont
        '
        Me.txtPlFont.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPlFont.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtPlFont.Location = New System.Drawing.Point(120, 24)
        Me.txtPlFont.Name = "txtPlFont"
        Me.txtPlFont.ReadOnly = True
        Me.txtPlFont.Size = New System.Drawing.Size(209, 19)
        Me.txtPlFont.TabIndex = 10
        Me.txtPlFont.TabStop = False
        Me.txtPlFont.Text = "MS UI Gothic, 9pt"
        '
        'nudOutputBuffer
        '
        Me.nudOutputBuffer.Increment = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudOutputBuffer.Location = New System.Drawing.Point(120, 48)
        Me.nudOutputBuffer.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudOutputBuffer.Name = "nudOutputBuffer"
        Me.nudOutputBuffer.Size = New System.Drawing.Size(72, 19)
        Me.nudOutputBuffer.TabIndex = 12
        Me.nudOutputBuffer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudOutputBuffer.Value = New Decimal(New Integer() {20000, 0, 0, 0})
        '
        'lblTab
        '
        Me.lblTab.Location = New System.Drawing.Point(8, 8)
        Me.lblTab.Name = "lblTab"
        Me.lblTab.Size = New System.Drawing.Size(96, 16)
        Me.lblTab.TabIndex = 10
        Me.lblTab.Text = "Tab文字数(&T)"
        Me.lblTab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dlgFont
        '
        Me.dlgFont.AllowScriptChange = False
        Me.dlgFont.AllowVerticalFonts = False
        Me.dlgFont.ShowEffects = False
        '
        'chkBug4044091
        '
        Me.chkBug4044091.Location = New System.Drawing.Point(120, 24)
        Me.chkBug4044091.Name = "chkBug4044091"
        Me.chkBug4044091.TabIndex = 3
        Me.chkBug4044091.Text = "(Bug 4044091)"
        '
        'lblOutputBuffer
        '
        Me.lblOutputBuffer.Location = New System.Drawing.Point(8, 48)
        Me.lblOutputBuffer.Name = "lblOutputBuffer"
        Me.lblOutputBuffer.Size = New System.Drawing.Size(104, 24)
        Me.lblOutputBuffer.TabIndex = 11
        Me.lblOutputBuffer.Text = "DBMS_OUTPUTのバッファサイズ(&B)"
        Me.lblOutputBuffer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdFontExt
        '
        Me.cmdFontExt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFontExt.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdFontExt.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFontExt.Location = New System.Drawing.Point(329, 48)
        Me.cmdFontExt.Name = "cmdFontExt"
        Me.cmdFontExt.Size = New System.Drawing.Size(19, 19)
        Me.cmdFontExt.TabIndex = 6
        Me.cmdFontExt.Text = "..."
        '
        'tabpView
        '
        Me.tabpView.Controls.Add(Me.pnlTab)
        Me.tabpView.Controls.Add(Me.grpResult)
        Me.tabpView.Controls.Add(Me.grpExecute)
        Me.tabpView.Location = New System.Drawing.Point(4, 21)
        Me.tabpView.Name = "tabpView"
        Me.tabpView.Size = New System.Drawing.Size(379, 271)
        Me.tabpView.TabIndex = 0
        Me.tabpView.Text = "表示"
        '
        'frmOption
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(386, 343)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.tabOption)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOption"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定"
        CType(Me.nudDecimalPlaces, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOption.ResumeLayout(False)
        Me.pnlTab.ResumeLayout(False)
        Me.grpExecute.ResumeLayout(False)
        Me.grpResult.ResumeLayout(False)
        Me.grpOracleButs.ResumeLayout(False)
        Me.tabpAdvanced.ResumeLayout(False)
        CType(Me.nudOutputBuffer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpView.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
