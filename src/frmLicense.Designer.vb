Partial Friend Class frmLicense
    Inherits System.Windows.Forms.Form

    Private lblName As System.Windows.Forms.Label
    Private txtCode As System.Windows.Forms.TextBox
    Private cmdOK As System.Windows.Forms.Button
    Private cmdCancel As System.Windows.Forms.Button
    Private lblCode As System.Windows.Forms.Label
    Private txtName As System.Windows.Forms.TextBox

    Private Sub InitializeComponent()
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.SuspendLayout()
        ' 
        ' txtName
        ' 
        Me.txtName.Location = New System.Drawing.Point(104, 16)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(280, 19)
        Me.txtName.TabIndex = 6
        Me.txtName.Text = ""
        ' 
        ' lblCode
        ' 
        Me.lblCode.Location = New System.Drawing.Point(16, 40)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(80, 16)
        Me.lblCode.TabIndex = 5
        Me.lblCode.Text = "A"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' 
        ' cmdCancel
        ' 
        Me.cmdCancel.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(312, 72)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.TabStop = False
        Me.cmdCancel.Text = "Cancel"
        ' 
        ' cmdOK
        ' 
        Me.cmdOK.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdOK.Location = New System.Drawing.Point(224, 72)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.TabStop = False
        Me.cmdOK.Text = "OK"
        AddHandler Me.cmdOK.Click, AddressOf Me.cmdOK_Click
        ' 
        ' txtCode
        ' 
        Me.txtCode.Location = New System.Drawing.Point(104, 40)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(280, 19)
        Me.txtCode.TabIndex = 7
        Me.txtCode.Text = ""
        ' 
        ' lblName
        ' 
        Me.lblName.Location = New System.Drawing.Point(16, 16)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(80, 16)
        Me.lblName.TabIndex = 4
        Me.lblName.Text = "A"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' 
        ' frmr
        ' 
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(402, 111)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmr"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        AddHandler Me.Closing, AddressOf Me.frmLicense_Closing

        Me.ResumeLayout(False)
    End Sub
End Class
