Option Strict On
Option Explicit On 

Imports System.Security.Cryptography
Imports System.IO

Partial Friend Class frmLicense

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' After the designer controls exist, the window title and both label captions are set from
    ''' fixed byte arrays that are decoded at run time rather than taken from designer text.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Encoding.Unicode reads two bytes per character, so a byte array of length n gives n/2
        ' characters; these same title bytes are used again for strTitle in cmdOK_Click.
        Dim bytTitle() As Byte = New Byte() {CByte(233), CByte(48), CByte(164), CByte(48), CByte(187), CByte(48), CByte(243), CByte(48), CByte(185), CByte(48), CByte(123), CByte(118), CByte(50), CByte(147)}
        Me.Text = System.Text.Encoding.Unicode.GetString(bytTitle)

        Dim bytName() As Byte = New Byte() {CByte(123), CByte(118), CByte(50), CByte(147), CByte(5), CByte(128), CByte(13), CByte(84)}
        lblName.Text = System.Text.Encoding.Unicode.GetString(bytName)

        Dim bytCode() As Byte = New Byte() {CByte(233), CByte(48), CByte(164), CByte(48), CByte(187), CByte(48), CByte(243), CByte(48), CByte(185), CByte(48), CByte(179), CByte(48), CByte(252), CByte(48), CByte(201), CByte(48)}
        lblCode.Text = System.Text.Encoding.Unicode.GetString(bytCode)
    End Sub

#End Region

    ''' <summary>
    ''' Set to True by cmdOK_Click when the check fails. frmLicense_Closing copies it into e.Cancel
    ''' and then clears it.
    ''' </summary>
    Private mblnCancel As Boolean

    ''' <summary>
    ''' Builds a string from the trimmed name, Common.LicenseSalt and a literal, takes its MD5 hash
    ''' and compares the hex form with the typed code. On a match it writes the name and code to
    ''' Common.LicenseFile through a TripleDES CryptoStream and stores the name in
    ''' Common.LicenseName.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sw1 As CryptoStream = Nothing
        Dim fs1 As FileStream = Nothing

        Try
            Dim i As Integer
            Dim a As String
            Dim strCodeMessage As String
            Dim strTitle As String
            Dim strNameMessage As String
            Dim strName As String
            Dim message() As String
            Dim m As String

            ' These three message strings are decoded the same way as the captions; strTitle has
            ' the same bytes as the window title.
            strCodeMessage = System.Text.Encoding.Unicode.GetString(New Byte() {CByte(233), CByte(48), CByte(164), CByte(48), CByte(187), CByte(48), CByte(243), CByte(48), CByte(185), CByte(48), CByte(179), CByte(48), CByte(252), CByte(48), CByte(201), CByte(48), CByte(76), CByte(48), CByte(99), CByte(107), CByte(87), CByte(48), CByte(79), CByte(48), CByte(66), CByte(48), CByte(138), CByte(48), CByte(126), CByte(48), CByte(91), CByte(48), CByte(147), CByte(48), CByte(2), CByte(48)})
            strTitle = System.Text.Encoding.Unicode.GetString(New Byte() {CByte(233), CByte(48), CByte(164), CByte(48), CByte(187), CByte(48), CByte(243), CByte(48), CByte(185), CByte(48), CByte(123), CByte(118), CByte(50), CByte(147)})
            strNameMessage = System.Text.Encoding.Unicode.GetString(New Byte() {CByte(123), CByte(118), CByte(50), CByte(147), CByte(5), CByte(128), CByte(13), CByte(84), CByte(76), CByte(48), CByte(101), CByte(81), CByte(155), CByte(82), CByte(85), CByte(48), CByte(140), CByte(48), CByte(102), CByte(48), CByte(68), CByte(48), CByte(126), CByte(48), CByte(91), CByte(48), CByte(147), CByte(48), CByte(2), CByte(48)})

            ' The name is trimmed first, so a name made only of spaces counts as empty and leads
            ' to the warning branch.
            strName = txtName.Text.Trim()
            If strName <> "" Then
                '登録者名をベースとした文字列を作ります
                a = strName & Common.LicenseSalt & "Oracle"

                'ハッシュ化する
                Dim hash() As Byte = (New MD5CryptoServiceProvider()).ComputeHash(System.Text.Encoding.Unicode.GetBytes(a))

                'ハッシュ値を16進の文字列に戻す
                a = ""
                ' Convert.ToString(b, 16) does not pad, so byte 10 gives "A" rather than "0A". The
                ' hex string is therefore 16 to 32 characters long, and the typed code must match
                ' this exact upper-case, unpadded form.
                For i = 0 To hash.Length - 1
                    a = a & Convert.ToString(hash(i), 16).ToUpper
                Next

                '入力されたコードと一致する場合
                If a = txtCode.Text.Trim Then

                    ' There are eight parts: the name, a newline, the code, then five more
                    ' newlines. String.Concat joins them into the text that is written to the
                    ' file.
                    ReDim message(7)
                    message(0) = strName
                    message(1) = System.Environment.NewLine
                    message(2) = a
                    message(3) = System.Environment.NewLine
                    message(4) = System.Environment.NewLine
                    message(5) = System.Environment.NewLine
                    message(6) = System.Environment.NewLine
                    message(7) = System.Environment.NewLine
                    m = String.Concat(message)
                    'ファイル作成
                    fs1 = New FileStream(Common.LicenseFile, FileMode.Create, FileAccess.Write)

                    'DESCryptoServiceProviderのインスタンスを作成
                    Dim desDecriptor As New DESCryptoServiceProvider()
                    'TripleDESCryptoServiceProviderのインスタンスを作成
                    Dim tdesDecriptor As New TripleDESCryptoServiceProvider()
                    ' The transform comes from CreateDecryptor with Common.LicenseKey and
                    ' Common.LicenseIV; the CryptoStream passes the transformed bytes on to fs1.
                    sw1 = New CryptoStream(fs1, tdesDecriptor.CreateDecryptor(Common.LicenseKey, Common.LicenseIV), CryptoStreamMode.Write)
                    sw1.Write(System.Text.Encoding.Unicode.GetBytes(m), 0, System.Text.Encoding.Unicode.GetBytes(m).Length)

                    ' Return still runs the Finally block, which sets DialogResult to OK and
                    ' closes the streams; closing sw1 also flushes its final block into the file.
                    Common.LicenseName = strName
                    mblnCancel = False
                    Return
                Else
                    ' When the code does not match, mblnCancel is set so that the Finally block
                    ' leaves DialogResult unchanged and the dialog stays open.
                    MessageBox.Show(strCodeMessage, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    mblnCancel = True
                    Exit Sub
                End If

                '登録者名が入力されていない場合
            Else
                MessageBox.Show(strNameMessage, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                mblnCancel = True
                Exit Sub
            End If

        Catch ex As System.Exception
            ' Any failure, such as a file or crypto error, is shown in full and handled like a
            ' mismatch.
            MessageBox.Show(ex.ToString, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            mblnCancel = True
            Return
        Finally
            ' On failure the flag is only cleared and DialogResult is not touched. On success,
            ' DialogResult = OK closes the modal dialog.
            If mblnCancel Then mblnCancel = False Else Me.DialogResult = DialogResult.OK
            Try
                ' On the failure paths sw1 and fs1 are still Nothing; the error that Close then
                ' raises is caught and ignored.
                sw1.Close()
            Catch ex As System.Exception
            End Try
            Try
                fs1.Close()
            Catch ex As System.Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Cancels a close while the flag is set, then clears it so that the next close is allowed.
    ''' </summary>
    Private Sub frmLicense_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        e.Cancel = mblnCancel
        mblnCancel = False
    End Sub
End Class
