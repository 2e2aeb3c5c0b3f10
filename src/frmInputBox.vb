'-------------------------------------------------------------------------------
Partial Class frmInputBox
    Inherits Form

    Private strResult As String = ""

    Friend Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shows the dialog modally and returns the trimmed input only if OK was clicked; closing it
    ''' any other way returns an empty string, since strResult is cleared before each showing.
    ''' </summary>
    Friend Function ShowInputBox(ByVal strMessage As String, _
            Optional ByVal strTitle As String = "入力", _
            Optional ByVal strInput As String = "") As String
        lblMessage.Text = strMessage
        Text = strTitle
        txtInput.Text = strInput
        strResult = ""

        ShowDialog()

        Return strResult

    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        strResult = txtInput.Text.Trim
        Close()
    End Sub

End Class
'-------------------------------------------------------------------------------
