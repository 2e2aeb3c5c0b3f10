Partial Class frmLogin

#Region " Windows フォーム デザイナ生成コード "

    Private pnlHostName As System.Windows.Forms.Panel
    Private pnlPort As System.Windows.Forms.Panel
    Private pnlInput As System.Windows.Forms.Panel
    Private pnlButtons As System.Windows.Forms.Panel
    Private lblPassword As System.Windows.Forms.Label
    Private pnlBase As System.Windows.Forms.Panel
    Private txtPort As System.Windows.Forms.TextBox
    Private pnlOracle As System.Windows.Forms.Panel
    Private pnlPassword As System.Windows.Forms.Panel
    Private pnlAlias As System.Windows.Forms.Panel
    Private txtDB As System.Windows.Forms.TextBox
    Private pnlDB As System.Windows.Forms.Panel
    Private pnlUser As System.Windows.Forms.Panel
    Private txtPassword As System.Windows.Forms.TextBox
    Private pnlDetail As System.Windows.Forms.Panel
    Private txtUser As System.Windows.Forms.TextBox
    Private radioSID As System.Windows.Forms.RadioButton
    Private pnlLoginCancel As System.Windows.Forms.Panel
    Private cmdDetail As System.Windows.Forms.Button
    Private lblName As System.Windows.Forms.Label
    Private cmdDelete As System.Windows.Forms.Button
    Private radioServiceName As System.Windows.Forms.RadioButton
    Private cmdLogin As System.Windows.Forms.Button
    Private cmdCancel As System.Windows.Forms.Button
    Private lblPort As System.Windows.Forms.Label
    Private txtHostName As System.Windows.Forms.TextBox
    Private lblHostName As System.Windows.Forms.Label
    Private cboAlias As System.Windows.Forms.ComboBox
    Private lblDB As System.Windows.Forms.Label
    Private cmdSave As System.Windows.Forms.Button
    Private pnlSaveDel As System.Windows.Forms.Panel
    Private lblUser As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Private Sub InitializeComponent()
        Me.pnlHostName = New System.Windows.Forms.Panel()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.lblHostName = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.radioServiceName = New System.Windows.Forms.RadioButton()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.cmdLogin = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.pnlInput = New System.Windows.Forms.Panel()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.txtHostName = New System.Windows.Forms.TextBox()
        Me.lblDB = New System.Windows.Forms.Label()
        Me.cboAlias = New System.Windows.Forms.ComboBox()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.cmdDetail = New System.Windows.Forms.Button()
        Me.lblName = New System.Windows.Forms.Label()
        Me.pnlLoginCancel = New System.Windows.Forms.Panel()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.pnlPort = New System.Windows.Forms.Panel()
        Me.radioSID = New System.Windows.Forms.RadioButton()
        Me.txtDB = New System.Windows.Forms.TextBox()
        Me.pnlDetail = New System.Windows.Forms.Panel()
        Me.pnlSaveDel = New System.Windows.Forms.Panel()
        Me.pnlOracle = New System.Windows.Forms.Panel()
        Me.pnlPassword = New System.Windows.Forms.Panel()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.pnlDB = New System.Windows.Forms.Panel()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.pnlBase = New System.Windows.Forms.Panel()
        Me.pnlUser = New System.Windows.Forms.Panel()
        Me.pnlAlias = New System.Windows.Forms.Panel()
        Me.pnlHostName.SuspendLayout()
        Me.pnlInput.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.pnlLoginCancel.SuspendLayout()
        Me.pnlPort.SuspendLayout()
        Me.pnlDetail.SuspendLayout()
        Me.pnlSaveDel.SuspendLayout()
        Me.pnlOracle.SuspendLayout()
        Me.pnlPassword.SuspendLayout()
        Me.pnlDB.SuspendLayout()
        Me.pnlBase.SuspendLayout()
        Me.pnlUser.SuspendLayout()
        Me.pnlAlias.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlHostName
        '
        Me.pnlHostName.Controls.Add(Me.txtHostName)
        Me.pnlHostName.Controls.Add(Me.lblHostName)
        Me.pnlHostName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHostName.Location = New System.Drawing.Point(0, 0)
        Me.pnlHostName.Name = "pnlHostName"
        Me.pnlHostName.Size = New System.Drawing.Size(256, 24)
        Me.pnlHostName.TabIndex = 1
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(24, 8)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 23)
        Me.cmdSave.TabIndex = 107
        Me.cmdSave.Text = "保存(&S)"
        AddHandler Me.cmdSave.Click, AddressOf Me.cmdSave_Click
        '
        'lblHostName
        '
        Me.lblHostName.BackColor = System.Drawing.SystemColors.Control
        Me.lblHostName.Location = New System.Drawing.Point(8, 0)
        Me.lblHostName.Name = "lblHostName"
        Me.lblHostName.Size = New System.Drawing.Size(80, 16)
        Me.lblHostName.TabIndex = 111
        Me.lblHostName.Text = "ホスト名(&H)"
        Me.lblHostName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUser
        '
        Me.lblUser.BackColor = System.Drawing.SystemColors.Control
        Me.lblUser.Location = New System.Drawing.Point(8, 0)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(80, 16)
        Me.lblUser.TabIndex = 4
        Me.lblUser.Text = "ユーザー(&U)"
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(144, 8)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(80, 23)
        Me.cmdDelete.TabIndex = 108
        Me.cmdDelete.Text = "削除"
        AddHandler Me.cmdDelete.Click, AddressOf Me.cmdDelete_Click
        '
        'radioServiceName
        '
        Me.radioServiceName.Checked = True
        Me.radioServiceName.Location = New System.Drawing.Point(72, 0)
        Me.radioServiceName.Name = "radioServiceName"
        Me.radioServiceName.Size = New System.Drawing.Size(112, 16)
        Me.radioServiceName.TabIndex = 12
        Me.radioServiceName.TabStop = True
        Me.radioServiceName.Tag = "service_name"
        Me.radioServiceName.Text = "SERVICE_NAME"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(96, 0)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(136, 19)
        Me.txtPassword.TabIndex = 7
        Me.txtPassword.Tag = "password"
        Me.txtPassword.Text = ""
        '
        'cmdLogin
        '
        Me.cmdLogin.Location = New System.Drawing.Point(24, 8)
        Me.cmdLogin.Name = "cmdLogin"
        Me.cmdLogin.Size = New System.Drawing.Size(80, 23)
        Me.cmdLogin.TabIndex = 103
        Me.cmdLogin.Text = "&Login"
        AddHandler Me.cmdLogin.Click, AddressOf Me.cmdLogin_Click
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(144, 8)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 23)
        Me.cmdCancel.TabIndex = 104
        Me.cmdCancel.Text = "&Cancel"
        '
        'pnlInput
        '
        Me.pnlInput.Controls.Add(Me.pnlBase)
        Me.pnlInput.Controls.Add(Me.pnlDetail)
        Me.pnlInput.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInput.Location = New System.Drawing.Point(0, 0)
        Me.pnlInput.Name = "pnlInput"
        Me.pnlInput.Size = New System.Drawing.Size(498, 152)
        Me.pnlInput.TabIndex = 10
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.pnlLoginCancel)
        Me.pnlButtons.Controls.Add(Me.pnlSaveDel)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlButtons.Location = New System.Drawing.Point(0, 152)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(498, 40)
        Me.pnlButtons.TabIndex = 20
        '
        'txtHostName
        '
        Me.txtHostName.Location = New System.Drawing.Point(96, 0)
        Me.txtHostName.Name = "txtHostName"
        Me.txtHostName.Size = New System.Drawing.Size(136, 19)
        Me.txtHostName.TabIndex = 112
        Me.txtHostName.Tag = "hostname"
        Me.txtHostName.Text = ""
        '
        'lblDB
        '
        Me.lblDB.BackColor = System.Drawing.SystemColors.Control
        Me.lblDB.Location = New System.Drawing.Point(8, 0)
        Me.lblDB.Name = "lblDB"
        Me.lblDB.Size = New System.Drawing.Size(80, 16)
        Me.lblDB.TabIndex = 113
        Me.lblDB.Text = "データベース(&D)"
        Me.lblDB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboAlias
        '
        Me.cboAlias.Location = New System.Drawing.Point(96, 0)
        Me.cboAlias.Name = "cboAlias"
        Me.cboAlias.Size = New System.Drawing.Size(136, 20)
        Me.cboAlias.Sorted = True
        Me.cboAlias.TabIndex = 3
        AddHandler Me.cboAlias.KeyUp, AddressOf Me.cboAlias_KeyUp
        AddHandler Me.cboAlias.SelectedIndexChanged, AddressOf Me.cboAlias_SelectedIndexChanged
        AddHandler Me.cboAlias.Leave, AddressOf Me.cboAlias_Leave
        '
        'lblPort
        '
        Me.lblPort.BackColor = System.Drawing.SystemColors.Control
        Me.lblPort.Location = New System.Drawing.Point(8, 0)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(80, 16)
        Me.lblPort.TabIndex = 111
        Me.lblPort.Text = "ポート(&P)"
        Me.lblPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdDetail
        '
        Me.cmdDetail.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmdDetail.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdDetail.Location = New System.Drawing.Point(498, 0)
        Me.cmdDetail.Name = "cmdDetail"
        Me.cmdDetail.Size = New System.Drawing.Size(16, 455)
        Me.cmdDetail.TabIndex = 16
        Me.cmdDetail.TabStop = False
        Me.cmdDetail.Text = "<"
        Me.cmdDetail.Visible = False
        AddHandler Me.cmdDetail.Click, AddressOf Me.cmdDetail_Click
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.SystemColors.Control
        Me.lblName.Location = New System.Drawing.Point(8, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(80, 16)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "エイリアス(&A)"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'pnlLoginCancel
        '
        Me.pnlLoginCancel.Controls.Add(Me.cmdCancel)
        Me.pnlLoginCancel.Controls.Add(Me.cmdLogin)
        Me.pnlLoginCancel.Location = New System.Drawing.Point(0, 0)
        Me.pnlLoginCancel.Name = "pnlLoginCancel"
        Me.pnlLoginCancel.Size = New System.Drawing.Size(248, 40)
        Me.pnlLoginCancel.TabIndex = 10
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(96, 0)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(136, 19)
        Me.txtUser.TabIndex = 5
        Me.txtUser.Tag = "user"
        Me.txtUser.Text = ""
        '
        'pnlPort
        '
        Me.pnlPort.Controls.Add(Me.txtPort)
        Me.pnlPort.Controls.Add(Me.lblPort)
        Me.pnlPort.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPort.Location = New System.Drawing.Point(0, 24)
        Me.pnlPort.Name = "pnlPort"
        Me.pnlPort.Size = New System.Drawing.Size(256, 24)
        Me.pnlPort.TabIndex = 116
        '
        'radioSID
        '
        Me.radioSID.Location = New System.Drawing.Point(184, 0)
        Me.radioSID.Name = "radioSID"
        Me.radioSID.Size = New System.Drawing.Size(48, 16)
        Me.radioSID.TabIndex = 12
        Me.radioSID.Tag = "sid"
        Me.radioSID.Text = "SID"
        '
        'txtDB
        '
        Me.txtDB.Location = New System.Drawing.Point(96, 0)
        Me.txtDB.Name = "txtDB"
        Me.txtDB.Size = New System.Drawing.Size(136, 19)
        Me.txtDB.TabIndex = 114
        Me.txtDB.Tag = "database"
        Me.txtDB.Text = ""
        '
        'pnlDetail
        '
        Me.pnlDetail.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDetail.Controls.Add(Me.pnlOracle)
        Me.pnlDetail.Controls.Add(Me.pnlDB)
        Me.pnlDetail.Controls.Add(Me.pnlPort)
        Me.pnlDetail.Controls.Add(Me.pnlHostName)
        Me.pnlDetail.Location = New System.Drawing.Point(240, 8)
        Me.pnlDetail.Name = "pnlDetail"
        Me.pnlDetail.Size = New System.Drawing.Size(256, 128)
        Me.pnlDetail.TabIndex = 20
        '
        'pnlSaveDel
        '
        Me.pnlSaveDel.Controls.Add(Me.cmdDelete)
        Me.pnlSaveDel.Controls.Add(Me.cmdSave)
        Me.pnlSaveDel.Location = New System.Drawing.Point(240, 0)
        Me.pnlSaveDel.Name = "pnlSaveDel"
        Me.pnlSaveDel.Size = New System.Drawing.Size(256, 40)
        Me.pnlSaveDel.TabIndex = 20
        '
        'pnlOracle
        '
        Me.pnlOracle.Controls.Add(Me.radioSID)
        Me.pnlOracle.Controls.Add(Me.radioServiceName)
        Me.pnlOracle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOracle.Location = New System.Drawing.Point(0, 72)
        Me.pnlOracle.Name = "pnlOracle"
        Me.pnlOracle.Size = New System.Drawing.Size(256, 16)
        Me.pnlOracle.TabIndex = 119
        Me.pnlOracle.Tag = "connect_data"
        '
        'pnlPassword
        '
        Me.pnlPassword.Controls.Add(Me.lblPassword)
        Me.pnlPassword.Controls.Add(Me.txtPassword)
        Me.pnlPassword.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPassword.Location = New System.Drawing.Point(0, 48)
        Me.pnlPassword.Name = "pnlPassword"
        Me.pnlPassword.Size = New System.Drawing.Size(240, 24)
        Me.pnlPassword.TabIndex = 26
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(96, 0)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(136, 19)
        Me.txtPort.TabIndex = 112
        Me.txtPort.Tag = "port"
        Me.txtPort.Text = ""
        '
        'pnlDB
        '
        Me.pnlDB.Controls.Add(Me.txtDB)
        Me.pnlDB.Controls.Add(Me.lblDB)
        Me.pnlDB.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDB.Location = New System.Drawing.Point(0, 48)
        Me.pnlDB.Name = "pnlDB"
        Me.pnlDB.Size = New System.Drawing.Size(256, 24)
        Me.pnlDB.TabIndex = 117
        '
        'lblPassword
        '
        Me.lblPassword.BackColor = System.Drawing.SystemColors.Control
        Me.lblPassword.Location = New System.Drawing.Point(8, 3)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(80, 16)
        Me.lblPassword.TabIndex = 6
        Me.lblPassword.Text = "パスワード(&W)"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlBase
        '
        Me.pnlBase.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBase.Controls.Add(Me.pnlPassword)
        Me.pnlBase.Controls.Add(Me.pnlUser)
        Me.pnlBase.Controls.Add(Me.pnlAlias)
        Me.pnlBase.Location = New System.Drawing.Point(0, 8)
        Me.pnlBase.Name = "pnlBase"
        Me.pnlBase.Size = New System.Drawing.Size(240, 128)
        Me.pnlBase.TabIndex = 10
        '
        'pnlUser
        '
        Me.pnlUser.Controls.Add(Me.txtUser)
        Me.pnlUser.Controls.Add(Me.lblUser)
        Me.pnlUser.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUser.Location = New System.Drawing.Point(0, 24)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Size = New System.Drawing.Size(240, 24)
        Me.pnlUser.TabIndex = 25
        '
        'pnlAlias
        '
        Me.pnlAlias.Controls.Add(Me.cboAlias)
        Me.pnlAlias.Controls.Add(Me.lblName)
        Me.pnlAlias.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAlias.Location = New System.Drawing.Point(0, 0)
        Me.pnlAlias.Name = "pnlAlias"
        Me.pnlAlias.Size = New System.Drawing.Size(240, 24)
        Me.pnlAlias.TabIndex = 20
        '
        'frmLogin
        '
        Me.AcceptButton = Me.cmdLogin
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(514, 455)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.pnlInput)
        Me.Controls.Add(Me.cmdDetail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        AddHandler Me.HelpRequested, AddressOf Me.frmLogin_HelpRequested
        Me.pnlHostName.ResumeLayout(False)
        Me.pnlInput.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlLoginCancel.ResumeLayout(False)
        Me.pnlPort.ResumeLayout(False)
        Me.pnlDetail.ResumeLayout(False)
        Me.pnlSaveDel.ResumeLayout(False)
        Me.pnlOracle.ResumeLayout(False)
        Me.pnlPassword.ResumeLayout(False)
        Me.pnlDB.ResumeLayout(False)
        Me.pnlBase.ResumeLayout(False)
        Me.pnlUser.ResumeLayout(False)
        Me.pnlAlias.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
