Option Explicit On 

Friend Class frmRunName

    Friend Sub New()
        MyBase.New()
        InitializeComponent()

        ' When saving source is disabled the box is forced off, so the flag put in Tag is then always
        ' False.
        If AppGlobals.SaveSourceEnabled Then
            Me.chkSaveSource.Checked = AppGlobals.SaveSource
            Me.chkSaveSource.Enabled = True
        Else
            Me.chkSaveSource.Checked = False
            Me.chkSaveSource.Enabled = False
        End If
        Common.RouteHelp(Me, AddressOf frmRunName_HelpRequested)
    End Sub

    ''' <summary>
    ''' An empty trimmed comment keeps the dialog open; otherwise the click closes it with OK. (Mono
    ''' raises Closing as soon as a button's DialogResult is set, before its Click, so cmdOK carries
    ''' none.) Tag gets the comment, notes and save-source flag only on success.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim objParameters(2) As Object

        objParameters(0) = Me.txtRunComment.Text.Trim
        ' objParameters is Object, so Length is late-bound and relies on Option Strict being off here.
        If objParameters(0).Length = 0 Then
            MessageBox.Show("コメントが記入されていません。" + Environment.NewLine + _
                            "コメントを入力してください。", _
                            "コメント", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning)

            Me.txtRunComment.Select()
            Me.cancelClosing = True
        Else
            objParameters(1) = Me.txtRunComment1.Text.Trim
            objParameters(2) = Me.chkSaveSource.Checked
            Me.Tag = objParameters
        End If
        If Me.cancelClosing Then Me.cancelClosing = False Else Me.DialogResult = DialogResult.OK
    End Sub

    Private cancelClosing As Boolean = False
    ''' <summary>
    ''' Consumes the flag once, so only the close started by that OK click is cancelled. A later
    ''' Cancel, Esc or close-box click still closes the dialog.
    ''' </summary>
    Private Sub frmRunName_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Me.cancelClosing Then
            Me.cancelClosing = False
            e.Cancel = True
        End If
    End Sub

    Private Sub frmRunName_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Common.ShowHelp(Me, "profile-start.html")
    End Sub
   
End Class
