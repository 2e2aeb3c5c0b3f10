' Builds the About dialog in its constructor. It shows the Oracle version banner and the profiler
' API version, sets the title, version and colours, lays out the controls around the banner's line
' count, and sets the license label and registration button from Common.CheckLicense. One outer
' Try covers all of it, so any failure shows an error box and skips the remaining steps. Database
' errors are caught inside, so layout still runs.
Option Strict On
Option Explicit On 

Friend Class frmAbout

    Friend Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム フォームデザイナで必要です。
        InitializeComponent()

        Try
            ' License label prefix held as UTF-16 bytes; it is decoded where lblLicenseTo is set
            ' below.
            Dim license_to As Byte() = {&H4C, &H0, &H69, &H0, &H63, &H0, &H65, &H0, &H6E, &H0, &H73, &H0, _
                                        &H65, &H0, &H64, &H0, &H20, &H0, &H54, &H0, &H6F, &H0, &H20, &H0}

            Try
                With Common.Cmd

                    ' ExecuteScalar returns the first column of the first row that matches either
                    ' banner pattern.
                    .CommandText = "Select banner from v$version where banner Like 'Oracle%Release%' or " + _
                                   "banner like 'Personal Oracle%Release%'"
                    Dim strBanner As String = CStr(.ExecuteScalar)
                    Me.lblDB.Text = strBanner + _
                                    Environment.NewLine + _
                                    "PL/SQL Profiler API Version " + _
                                    AppGlobals.ProfilerApiVersion

                End With
            Catch oraExp As System.Data.OracleClient.OracleException
                System.Windows.Forms.MessageBox.Show(oraExp.ToString, _
                                                     "エラー", _
                                                     Windows.Forms.MessageBoxButtons.OK, _
                                                     Windows.Forms.MessageBoxIcon.Error)
            Catch exp As Exception
                System.Windows.Forms.MessageBox.Show(exp.ToString, _
                                                     "エラー", _
                                                     Windows.Forms.MessageBoxButtons.OK, _
                                                     Windows.Forms.MessageBoxIcon.Error)
            Finally
                ' Common.Cmd is shared, so its parameters are cleared whether the query succeeded
                ' or failed.
                Common.Cmd.Parameters.Clear()
            End Try

            Dim red As Integer = 255
            Dim green As Integer = 0
            Dim blue As Integer = 0

            Me.Text = Common.AppTitle + "について"
            'バージョン文字列
            Me.lblVersion.Text = "Version: " + System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
            Me.pnlSoftName.BackColor = System.Drawing.Color.FromArgb(CByte(red), CByte(green), CByte(blue))
            Me.picLogo.BackColor = System.Drawing.Color.FromArgb(CByte(red), CByte(green), CByte(blue))


            ' The logo's left margin is repeated on its right; for example, Left 16 and Width 64
            ' give a 96-pixel panel.
            Me.pnlSoftName.Width = Me.picLogo.Left * 2 + Me.picLogo.Width

            ' The width that AutoSize chose is kept before AutoSize is switched off, so the height
            ' set below is not recomputed away.
            Dim currentwidth As Integer = Me.lblDB.Width
            Me.lblDB.AutoSize = False
            Me.lblDB.Width = currentwidth

            Dim splitter As String = _
                System.Text.Encoding.Unicode.GetString(New Byte() {10, 0})
            ' Each split point adds two thirds of the one-line height; for example, height 12 with
            ' two separators gives 12 + 8 × 2 = 28. The 2 / 3 makes this a Double, which CType
            ' rounds back to an Integer.
            Me.lblDB.Height = CType(Me.lblDB.Height + _
                                    (Me.lblDB.Height * (2 / 3)) * _
                                    (Me.lblDB.Text.Split(CType(splitter, Char)).Length - 1), Integer)


            ' The about panel goes 8 pixels below the label's new bottom edge.
            Me.pnlAbout.Top = Me.lblDB.Top + Me.lblDB.Height + 8
            Me.Height = Me.pnlAbout.Top + Me.pnlAbout.Height

            Dim Size As System.Drawing.Size
            Size.Height = Me.pnlAbout.Top + Me.pnlAbout.Height
            ' The width is the wider of the label and the name panel, plus 32; for example, 300
            ' and 96 give 332.
            Size.Width = (Math.Max(currentwidth, Me.pnlSoftName.Width)) + 32
            Me.ClientSize = Size

            Dim license_from As Byte() = {&HE9, &H30, &HA4, &H30, &HBB, &H30, &HF3, &H30, &HB9, &H30, &H7B, _
                                          &H76, &H32, &H93, &H28, &H0, &H26, &H0, &H52, &H0, &H29, &H0}
            Me.cmdRegist.Text = System.Text.Encoding.Unicode.GetString(license_from)
            ' A True result hides the button and shows the prefix followed directly by
            ' Common.LicenseName. Otherwise the prefix stands alone and the button stays visible.
            If Common.CheckLicense(False) Then
                Me.cmdRegist.Visible = False
                Me.lblLicenseTo.Text = System.Text.Encoding.Unicode.GetString(license_to) + Common.LicenseName
            Else
                Me.lblLicenseTo.Text = System.Text.Encoding.Unicode.GetString(license_to)
                Me.cmdRegist.Visible = True
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.ToString, _
                                                 "エラー", _
                                                 Windows.Forms.MessageBoxButtons.OK, _
                                                 Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Only an OK result from frmLicense hides the button and appends the name with a space.
    ''' </summary>
    Private Sub cmdRegist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegist.Click
        Dim buf As New frmLicense
        If buf.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.cmdRegist.Visible = False
            Me.lblLicenseTo.Text += " " + Common.LicenseName

            ' Called with True here, unlike the False check in the constructor that chose the
            ' label's first state.
            Common.CheckLicense(True)
        End If
    End Sub

End Class
