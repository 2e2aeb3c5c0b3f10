' Holds the program's shared state and helpers: one Oracle connection and command reused by the
' forms, the SQL statements loaded from an embedded XML resource, the image list and the license
' check. The shared constructor derives the license IV and salt and loads the SQL document before
' any member is used. Main then sets the license path and images, shows the login dialog and, only
' when it returns OK, the main form. GetSql and ExecuteSqls read statements through the shared
' navigator and iterator, and ExecuteSqls runs them on the shared command. NumberColumn formats
' and right-aligns numeric grid cells.
Imports System.Data.OracleClient
Imports System.Resources
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml.XPath

'-------------------------------------------------------------------------------
Class Common
'-------------------------------------------------------------------------------
    Friend Shared ResManager As New _
            ResourceManager("ProfileShower.Common", _
            System.Reflection.Assembly.GetExecutingAssembly)
'-------------------------------------------------------------------------------
    Friend Shared AppImages As ImageList
    Friend Const ImageIndexIcon As Integer = 0
'-------------------------------------------------------------------------------
    Friend Shared SelectionColor As Color = _
            System.Drawing.ColorTranslator.FromHtml("#A9B2CA")

    Friend Const AppTitle As String = "Profile Shower for PL/SQL"
    Private Const HelpFile As String = "ProfileShower.chm"

    Friend Shared Conn As New OracleConnection

    ''' <summary>
    ''' Shared command reused for every query; CheckTimeStamp sets its Connection, LoadData fills
    ''' its owner, name and uno parameters, and ExecuteSqls only swaps its CommandText.
    ''' </summary>
    Friend Shared Cmd As OracleCommand

    Friend Shared ServerVersion As String

    Friend Const SqlFile As String = "sql.xml"

    Friend Shared AppPath As String = _
            AppDomain.CurrentDomain.BaseDirectory

    Friend Shared LicenseKey() As Byte = _
            {&H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8, _
                &H9, &HA, &HB, &HC, &HD, &HE, &HF, &H10}

    Friend Const OracleWord As String = "Oracle"
    Friend Const LicenseExt As String = "ora"

    ''' <summary>
    ''' Built in Main, so CheckLicense must not run before Main has set it.
    ''' </summary>
    Friend Shared LicenseFile As String

    Friend Shared LicenseIV() As Byte

    Private Shared licenseSaltBytes() As Byte

    Friend Shared LicenseSalt As String

    Friend Shared LicenseName As String

    ''' <summary>
    ''' -1 means not yet checked, 0 means a check was started and failed, and 1 means verified;
    ''' CheckLicense moves it and caches the outcome.
    ''' </summary>
    Private Shared licenseState As Integer
'-------------------------------------------------------------------------------
    Friend Shared SqlDocument As XPathDocument

    Friend Shared SqlNavigator As XPathNavigator

    Friend Shared SqlIterator As XPathNodeIterator
'-------------------------------------------------------------------------------
    Shared Sub New()
        Dim enc As Encoding = Encoding.Unicode
'-------------------------------------------------------------------------------
        LicenseIV = enc.GetBytes( _
                OracleWord.Substring(0, 2) + _
                System.Environment.MachineName.Substring(0, 1) + _
                System.Environment.MachineName.Substring( _
                        System.Environment.MachineName.Length - 1, 1) + _
                OracleWord.Substring(2, 2) + OracleWord + _
                System.Environment.MachineName)

        licenseSaltBytes = New Byte() _
                {&H30, &H0, &H31, &H0, &H32, &H0, &H33, &H0, _
                    &H34, &H0, &H35, &H0, &H36, &H0, &H37, &H0}

        LicenseSalt = Encoding.Unicode.GetString(licenseSaltBytes)

        licenseState = -1
'-------------------------------------------------------------------------------
        SqlDocument = New XPathDocument( _
                Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream( _
                SqlFile))
        SqlNavigator = SqlDocument.CreateNavigator
'-------------------------------------------------------------------------------
    End Sub

    <STAThread()> Friend Shared Sub Main()
        ' AppPath, the name from AppGlobals.ProfileExtensionBytes and LicenseExt are joined with
        ' no separator added between them.
        LicenseFile = AppPath + _
                Encoding.Unicode.GetString(AppGlobals.ProfileExtensionBytes) + _
                LicenseExt
        AppImages = New ImageList
'-------------------------------------------------------------------------------
        With AppImages
            .ColorDepth = ColorDepth.Depth16Bit
            .ImageSize = New Size(16, 16)
            .TransparentColor = Color.Transparent
            With .Images
                .Add(CType(ResManager.GetObject("icon"), Icon))
            End With
        End With
'-------------------------------------------------------------------------------
        Dim frmLogin As New frmLogin
        Dim frmMain As frmExecute

        ' The main form is created only when the login dialog returns OK, and the shared
        ' connection is closed only on that path, once the main form is dismissed.
        If frmLogin.ShowDialog = DialogResult.OK Then
            frmMain = New frmExecute
            frmMain.ShowDialog()
            Common.Conn.Close()
        End If
'-------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Returns the string value of the first node that strXPath selects, then clears the shared
    ''' iterator so no later caller sees a stale position.
    ''' </summary>
    Friend Shared Function GetSql(ByVal strXPath As String) As String
        Common.SqlIterator = Common.SqlNavigator.Select(strXPath)
        Common.SqlIterator.MoveNext()
        Dim strValue As String = Common.SqlIterator.Current.Value
        Common.SqlIterator = Nothing
        GetSql = strValue
    End Function

    ''' <summary>
    ''' Returns whether a valid license file is present and caches the result in licenseState;
    ''' passing True forces a re-read unless a check has already succeeded, so a verified license is
    ''' never read again.
    ''' </summary>
    Friend Shared Function CheckLicense(Optional ByVal blnCheck As Boolean=False) As Boolean
        If blnCheck And Not Common.licenseState = 1 Then
            Common.licenseState = -1
        End If

        Select Case Common.licenseState
            Case -1 '未処理
                ' Set to 0 before trying, so every exit below except success leaves the failed
                ' state, and later calls without blnCheck return False at once.
                Common.licenseState = 0

                Dim DES_CSP As System.Security.Cryptography. _
                        TripleDESCryptoServiceProvider
                Dim encRaw() As Byte
                Dim FileStream As System.IO.FileStream
                Dim i As Integer
                Dim objReader As System.IO.StreamReader
                Dim strInput As String
                Dim strLicense As String
                Dim strMessage As String
                Dim strRaw As String
                Dim RD_CST As System.Security.Cryptography. _
                        CryptoStream


                Try
                    FileStream = New System.IO.FileStream(LicenseFile, _
                            System.IO.FileMode.Open, _
                            System.IO.FileAccess.Read)

                    '
                    '復号化
                    '
                    DES_CSP = New System.Security.Cryptography. _
                            TripleDESCryptoServiceProvider
                    ' The file is read through a TripleDES stream built from LicenseKey and
                    ' LicenseIV and decoded as Unicode; its first line is the licensee name and
                    ' its second the expected hash.
                    RD_CST = New System.Security.Cryptography. _
                            CryptoStream(FileStream, _
                            DES_CSP.CreateEncryptor( _
                            Common.LicenseKey, Common.LicenseIV), _
                            CryptoStreamMode.Read)

                    objReader = New System.IO.StreamReader(RD_CST, _
                            Encoding.Unicode)

                    strInput = objReader.ReadLine
                    strMessage = objReader.ReadLine

                    Try
                        objReader.Close()
                    Catch '読込中ファイルに対するclose指令。エラーになるが無視する
                    Finally
                        RD_CST.Close()
                        Try
                            FileStream.Close()
                        Catch '読込中ファイルに対するclose指令。エラーになるが無視する
                        End Try
                    End Try


                    ' The hash input is the name followed by LicenseSalt and OracleWord, hashed
                    ' with MD5 over its Unicode bytes.
                    strRaw = strInput & _
                            LicenseSalt & _
                            OracleWord


                    '
                    'ライセンスの検証
                    '
                    encRaw = New System.Security.Cryptography. _
                            MD5CryptoServiceProvider().ComputeHash( _
                            Encoding.Unicode.GetBytes(strRaw))

                    strRaw = ""
                    ' Each byte becomes uppercase hex without zero padding, e.g. bytes 0A and FF
                    ' give "AFF", not "0AFF"; the file's second line must use this same unpadded
                    ' form to match.
                    For i = 0 To UBound(encRaw)
                        strRaw += Convert.ToString(encRaw(i), 16).ToUpper
                    Next

                    If strMessage = strRaw Then
                        Common.LicenseName = strInput
                        Common.licenseState = 1
                        Return True
                    Else
                        Return False
                    End If
                Catch exFileErr As System.IO.FileNotFoundException
                    Return False
                Catch exOthers As Exception
                    MessageBox.Show(exOthers.ToString, _
                            "エラー")
                    Return False
                End Try

            Case 0
                Return False

            Case 1 '検証実行済み
                Return True
        End Select

    End Function

    ''' <summary>
    ''' Keeps the first two dot-separated parts and parses them with the invariant culture, e.g.
    ''' "10.2.0.1.0" becomes 10.2; ServerVersion needs at least one dot, or strParts(1) is out of
    ''' range.
    ''' </summary>
    Friend Shared Function GetVersion() As String
        Dim strParts() As String = Common.ServerVersion.Split("."c)
        GetVersion = Convert.ToDouble(strParts(0) & "." & strParts(1), Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Writes the time, the exception's full ToString and any extra text to the console, but shows
    ''' the user only the exception's Message.
    ''' </summary>
    Friend Shared Sub ShowError( _
            ByVal err As Exception, _
            Optional ByVal strAdditional As String = "")

        If strAdditional.Length > 0 Then
            strAdditional = "<<extension>>" & _
                    Environment.NewLine & _
                    strAdditional & _
                    Environment.NewLine
        End If

        Console.WriteLine( _
                DateTime.Now.ToString & _
                Environment.NewLine & _
                "<ToString>" & _
                Environment.NewLine & _
                err.ToString & _
                Environment.NewLine & _
                strAdditional)

        MessageBox.Show(err.Message, _
                "Error", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Stop)
    End Sub

    ''' <summary>
    ''' Logs to the console only and shows no dialog, so the user is told of the error only if the
    ''' caller shows it.
    ''' </summary>
    Friend Shared Sub LogOracleError(ByVal err As OracleException)
        Console.WriteLine( _
                "Message:" & _
                err.Message & _
                Environment.NewLine & _
                "Code:" & _
                err.Code & _
                Environment.NewLine & _
                "Source:" & _
                err.Source & _
                Environment.NewLine & _
                "StackTrace:" & _
                err.StackTrace & _
                Environment.NewLine & _
                "ToString:" & _
                Environment.NewLine & _
                err.ToString)
    End Sub

    Friend Shared Sub ShowHelp( _
            ByVal frmParent As Form, _
            Optional ByVal strHelpTopic As String = "")

        If strHelpTopic.Length = 0 Then
            strHelpTopic = "welcome.html"
        End If

        Help.ShowHelp(frmParent, _
                Common.HelpFile, _
                strHelpTopic)
    End Sub

    ''' <summary>
    ''' Hands F1 on any control of the form to the form's help handler: Mono raises HelpRequested on
    ''' the focused control alone, where Windows passes it on up to the form.
    ''' </summary>
    Friend Shared Sub RouteHelp(ByVal parent As Control, ByVal handler As HelpEventHandler)
        ' Recurses into every child, so nested controls at any depth get the handler; controls
        ' added later are not covered, and a second call on the same tree attaches the handler
        ' twice.
        For Each child As Control In parent.Controls
            AddHandler child.HelpRequested, Sub(sender As Object, e As HelpEventArgs)
                                                handler(sender, e)
                                                e.Handled = True
                                            End Sub
            RouteHelp(child, handler)
        Next
    End Sub

    '
    '.xml形式ファイルからcmd.commandtextを読み込み、データベースを更新する
    '
    Friend Shared Sub ExecuteSqls( _
            ByVal strXPath As String, _
            ByVal strSortKey As String)

        ' Runs every SQL node selected by strXPath on the shared command in ascending numeric
        ' order of strSortKey, so keys 2, 10, 9 run as 2, 9, 10 rather than in text order;
        ' Common.Cmd must already carry its connection.
        With Common.SqlNavigator
            Dim xpe As XPathExpression
            xpe = .Compile(strXPath)
            xpe.AddSort( _
                    strSortKey, _
                    XmlSortOrder.Ascending, _
                    XmlCaseOrder.None, _
                    "", _
                    XmlDataType.Number)
            Common.SqlIterator = .Select(xpe)
        End With

        With Common.SqlIterator
            While .MoveNext
                With Common.Cmd
                    .CommandText = Common.SqlIterator.Current.Value
                    ' A failing statement is reported and the loop moves on, so later statements
                    ' still run; Oracle errors show only their message, while others go through
                    ' ShowError and the console log.
                    Try
                        .ExecuteNonQuery()
                    Catch ex2 As OracleException
                        MessageBox.Show( _
                                ex2.Message, _
                                "Error", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Stop)
                    Catch ex As Exception
                        Common.ShowError(ex)
                    End Try
                End With
            End While
        End With

        Common.SqlIterator = Nothing
    End Sub

End Class
'-------------------------------------------------------------------------------
Class NumberColumn
    Inherits DataGridTextBoxColumn
'-------------------------------------------------------------------------------
    Friend Sub New()
        NullText = ""
    End Sub

    ''' <summary>
    ''' Lets the base class create and place the edit box first, then right-aligns it to match the
    ''' painted value.
    ''' </summary>
    Protected Overloads Overrides Sub Edit( _
            ByVal cmSource As CurrencyManager, _
            ByVal rowNum As Integer, _
            ByVal bounds As Rectangle, _
            ByVal blnReadOnly As Boolean, _
            ByVal instantText As String, _
            ByVal cellIsVisible As Boolean)
        MyBase.Edit(cmSource, rowNum, bounds, blnReadOnly, _
                instantText, cellIsVisible)
        TextBox.TextAlign = HorizontalAlignment.Right
        NullText = ""
    End Sub

    '
    '数値右寄せ
    '
    Protected Overloads Overrides Sub Paint( _
            ByVal g As Graphics, _
            ByVal bounds As Rectangle, _
            ByVal cmSource As CurrencyManager, _
            ByVal rowNum As Integer, _
            ByVal backBrush As Brush, _
            ByVal foreBrush As Brush, _
            ByVal alignToRight As Boolean)
        ' Formats the value through val2string, then fills the background and draws the text
        ' right-aligned on a single line.
        Dim text As String = val2string( _
                GetColumnValueAtRow(cmSource, rowNum))

        'この書式オプションの指定がなければテキストは右寄せされない!?
        '
        Dim stringFormat As New StringFormat
        stringFormat.Alignment = StringAlignment.Far
        stringFormat.FormatFlags = _
                StringFormatFlags.NoWrap

        '背景描画
        '
        g.FillRectangle(backBrush, bounds)

        'テキスト描画
        '
        Dim textBounds As New _
                RectangleF(bounds.X, _
                bounds.Y, _
                bounds.Width, _
                bounds.Height)
        ' Insets the text 1 pixel left and right and 2 pixels top and bottom, e.g. a 100 by 20
        ' cell draws into a 98 by 16 box.
        textBounds.Inflate(-1F, -2F)
        g.DrawString(text, _
                DataGridTableStyle.DataGrid.Font, _
                foreBrush, _
                textBounds, _
                stringFormat)

        'リソースの解放
        '
        stringFormat.Dispose()
    End Sub

    ''' <summary>
    ''' DBNull gives NullText; a non-empty Format is applied with FormatInfo to values that support
    ''' it, e.g. "N0" shows 12345 as 12,345 with comma grouping; if formatting throws or does not
    ''' apply, plain ToString is used, and Nothing gives an empty string.
    ''' </summary>
    Private Function val2string(ByVal val As Object) As String
        If TypeOf val Is System.DBNull Then
            Return Me.NullText
        End If

        If Not format Is Nothing AndAlso _
                0 <> format.Length AndAlso _
                TypeOf val Is System.IFormattable Then
            Try
                Return CType(val, System.IFormattable). _
                        ToString(format, formatInfo)
            Catch
            End Try
        End If

        If Not val Is Nothing Then
            Return val.ToString()
        Else
            Return ""
        End If
    End Function

End Class
'-------------------------------------------------------------------------------
