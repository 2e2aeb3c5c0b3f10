Option Strict On
Option Explicit On

Partial Friend Class ResultTabPage
    Inherits System.Windows.Forms.TabPage

#Region " Windows フォーム デザイナで生成されたコード "

    Private txtResult As System.Windows.Forms.TextBox

    Private Sub InitializeComponent()
        Me.txtResult = New System.Windows.Forms.TextBox
        '
        'txtResult
        '
        Me.txtResult.BackColor = System.Drawing.SystemColors.Window
        Me.txtResult.Location = New System.Drawing.Point(0, 0)
        Me.txtResult.Name = "txtResult"
        Me.txtResult.Size = New System.Drawing.Size(10, 10)
        Me.txtResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtResult.TabIndex = 1
        Me.txtResult.Text = ""
        Me.txtResult.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResult.Multiline = True
        Me.txtResult.ReadOnly = True
        Me.txtResult.WordWrap = False
        Me.txtResult.Font = AppGlobals.EditorFont
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtResult})

    End Sub
#End Region

End Class
