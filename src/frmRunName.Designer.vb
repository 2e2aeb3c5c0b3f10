Partial Class frmRunName
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtRunComment1 As System.Windows.Forms.TextBox
    Friend WithEvents chkSaveSource As System.Windows.Forms.CheckBox
    Friend WithEvents lblRunComment1 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblRunComment As System.Windows.Forms.Label
    Friend WithEvents txtRunComment As System.Windows.Forms.TextBox

    'Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Private Sub InitializeComponent()
        Me.txtRunComment = New System.Windows.Forms.TextBox()
        Me.lblRunComment = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblRunComment1 = New System.Windows.Forms.Label()
        Me.chkSaveSource = New System.Windows.Forms.CheckBox()
        Me.txtRunComment1 = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtRunComment
        '
        Me.txtRunComment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRunComment.Location = New System.Drawing.Point(96, 16)
        Me.txtRunComment.Name = "txtRunComment"
        Me.txtRunComment.Size = New System.Drawing.Size(288, 19)
        Me.txtRunComment.TabIndex = 1
        Me.txtRunComment.Text = ""
        '
        'lblRunComment
        '
        Me.lblRunComment.Location = New System.Drawing.Point(16, 16)
        Me.lblRunComment.Name = "lblRunComment"
        Me.lblRunComment.Size = New System.Drawing.Size(80, 16)
        Me.lblRunComment.TabIndex = 0
        Me.lblRunComment.Text = "コメント(&M)"
        Me.lblRunComment.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(306, 184)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        '
        'lblRunComment1
        '
        Me.lblRunComment1.Location = New System.Drawing.Point(16, 40)
        Me.lblRunComment1.Name = "lblRunComment1"
        Me.lblRunComment1.Size = New System.Drawing.Size(80, 16)
        Me.lblRunComment1.TabIndex = 2
        Me.lblRunComment1.Text = "追加コメント(&A)"
        Me.lblRunComment1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'chkSaveSource
        '
        Me.chkSaveSource.Location = New System.Drawing.Point(96, 152)
        Me.chkSaveSource.Name = "chkSaveSource"
        Me.chkSaveSource.Size = New System.Drawing.Size(192, 24)
        Me.chkSaveSource.TabIndex = 4
        Me.chkSaveSource.Text = "実行時のソースを保存する(&S)"
        '
        'txtRunComment1
        '
        Me.txtRunComment1.AcceptsReturn = True
        Me.txtRunComment1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRunComment1.Location = New System.Drawing.Point(96, 40)
        Me.txtRunComment1.Multiline = True
        Me.txtRunComment1.Name = "txtRunComment1"
        Me.txtRunComment1.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtRunComment1.Size = New System.Drawing.Size(288, 112)
        Me.txtRunComment1.TabIndex = 3
        Me.txtRunComment1.Text = ""
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(218, 184)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 24)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "&OK"
        '
        'frmRunName
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(402, 215)
        Me.Controls.Add(Me.chkSaveSource)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtRunComment1)
        Me.Controls.Add(Me.lblRunComment1)
        Me.Controls.Add(Me.txtRunComment)
        Me.Controls.Add(Me.lblRunComment)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRunName"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "分析オプション"
        Me.ResumeLayout(False)

    End Sub

End Class
