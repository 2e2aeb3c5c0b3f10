Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblDB As System.Windows.Forms.Label
    Friend WithEvents pnlSoftName As System.Windows.Forms.Panel
    Friend WithEvents pnlAbout As System.Windows.Forms.Panel
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents cmdRegist As System.Windows.Forms.Button
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents lblLicenseTo As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents lblDatabase As System.Windows.Forms.Label

    'Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAbout))
        Me.lblDatabase = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.lblLicenseTo = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.cmdRegist = New System.Windows.Forms.Button()
        Me.label3 = New System.Windows.Forms.Label()
        Me.pnlAbout = New System.Windows.Forms.Panel()
        Me.pnlSoftName = New System.Windows.Forms.Panel()
        Me.lblDB = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.pnlAbout.SuspendLayout()
        Me.pnlSoftName.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDatabase
        '
        Me.lblDatabase.AutoSize = True
        Me.lblDatabase.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(128, Byte))
        Me.lblDatabase.Location = New System.Drawing.Point(16, 96)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(55, 15)
        Me.lblDatabase.TabIndex = 17
        Me.lblDatabase.Text = "Database"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(128, Byte))
        Me.label2.Location = New System.Drawing.Point(0, 15)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(0, 15)
        Me.label2.TabIndex = 11
        '
        'lblLicenseTo
        '
        Me.lblLicenseTo.AutoSize = True
        Me.lblLicenseTo.Location = New System.Drawing.Point(0, 8)
        Me.lblLicenseTo.Name = "lblLicenseTo"
        Me.lblLicenseTo.Size = New System.Drawing.Size(18, 15)
        Me.lblLicenseTo.TabIndex = 16
        Me.lblLicenseTo.Text = "LT"
        Me.lblLicenseTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.label4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(128, Byte))
        Me.label4.Location = New System.Drawing.Point(0, 0)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(0, 15)
        Me.label4.TabIndex = 6
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.DimGray
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(8, 16)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(352, 16)
        Me.picLogo.TabIndex = 3
        Me.picLogo.TabStop = False
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(16, 72)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(46, 15)
        Me.lblVersion.TabIndex = 4
        Me.lblVersion.Text = "Version:"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(16, 144)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(0, 15)
        Me.label1.TabIndex = 7
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdRegist
        '
        Me.cmdRegist.Location = New System.Drawing.Point(72, 0)
        Me.cmdRegist.Name = "cmdRegist"
        Me.cmdRegist.Size = New System.Drawing.Size(112, 24)
        Me.cmdRegist.TabIndex = 17
        Me.cmdRegist.TabStop = False
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(128, Byte))
        Me.label3.Location = New System.Drawing.Point(0, 0)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(0, 15)
        Me.label3.TabIndex = 10
        '
        'pnlAbout
        '
        Me.pnlAbout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAbout.Controls.Add(Me.cmdOK)
        Me.pnlAbout.Controls.Add(Me.lblCopyright)
        Me.pnlAbout.Controls.Add(Me.cmdRegist)
        Me.pnlAbout.Controls.Add(Me.lblLicenseTo)
        Me.pnlAbout.Controls.Add(Me.label4)
        Me.pnlAbout.Location = New System.Drawing.Point(16, 144)
        Me.pnlAbout.Name = "pnlAbout"
        Me.pnlAbout.Size = New System.Drawing.Size(376, 64)
        Me.pnlAbout.TabIndex = 9
        '
        'pnlSoftName
        '
        Me.pnlSoftName.BackColor = System.Drawing.Color.DimGray
        Me.pnlSoftName.Controls.Add(Me.picLogo)
        Me.pnlSoftName.Location = New System.Drawing.Point(16, 16)
        Me.pnlSoftName.Name = "pnlSoftName"
        Me.pnlSoftName.Size = New System.Drawing.Size(376, 48)
        Me.pnlSoftName.TabIndex = 3
        '
        'lblDB
        '
        Me.lblDB.AutoSize = True
        Me.lblDB.Location = New System.Drawing.Point(16, 112)
        Me.lblDB.Name = "lblDB"
        Me.lblDB.Size = New System.Drawing.Size(82, 15)
        Me.lblDB.TabIndex = 18
        Me.lblDB.Text = "DB Information"
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.Location = New System.Drawing.Point(0, 40)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(146, 15)
        Me.lblCopyright.TabIndex = 18
        Me.lblCopyright.Text = "Copyright (c) 2005 nordatra"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Location = New System.Drawing.Point(296, 32)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 19
        Me.cmdOK.TabStop = False
        Me.cmdOK.Text = "OK"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(408, 207)
        Me.Controls.Add(Me.lblDB)
        Me.Controls.Add(Me.lblDatabase)
        Me.Controls.Add(Me.pnlAbout)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.pnlSoftName)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        Me.pnlAbout.ResumeLayout(False)
        Me.pnlSoftName.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
