Option Strict On
Partial Friend Class frmOption

    Friend Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' Mono resizes the tab pages while it scales the dialog to its font, before it scales their
        ' controls: laid out then, the anchored controls would grow twice and stand past the dialog's
        ' right edge. The pages' layout waits until the dialog is scaled (frmOption_Load).
        tabpView.SuspendLayout()
        tabpAdvanced.SuspendLayout()

        ' OK starts disabled in the designer and is enabled only when Common.CheckLicense(False) returns True.
        If Common.CheckLicense(False) Then
            cmdOK.Enabled = True
        End If

        ' NumericUpDown throws if the value lies outside its designer range of 0 to 6.
        nudDecimalPlaces.Value = CType(AppGlobals.DecimalPlaces, Integer)
        ' Oracle不具合対応
        chkBug4044091.Checked = AppGlobals.Bug4044091

        ' フォント設定
        m_font = AppGlobals.GridFont
        ' Shown as name and point size, e.g. "MS UI Gothic, 9pt".
        txtFont.Text = m_font.Name & ", " & m_font.SizeInPoints & "pt"
        m_plFont = AppGlobals.EditorFont
        txtPlFont.Text = m_plFont.Name & ", " & m_plFont.SizeInPoints & "pt"

        ' DBMS_OUTPUTのバッファサイズ
        nudOutputBuffer.Value = AppGlobals.OutputBufferSize

        ' 実行時のソースを保存する
        chkSaveSource.Checked = AppGlobals.SaveSource
        Common.RouteHelp(Me, AddressOf frmOption_Help)
    End Sub

    ' ファイル出力用フォント
    Private m_font As Font
    ' PL/SQL編集用フォント
    Private m_plFont As Font


    ' ファイル出力用フォント設定
    Private Sub cmdFontExt_Click(ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdFontExt.Click

        dlgFont.Font = m_font
        ' Cancel keeps the current font.
        If dlgFont.ShowDialog <> DialogResult.Cancel Then
            m_font = dlgFont.Font
            txtFont.Text = m_font.Name & ", " & m_font.SizeInPoints & "pt"
        End If

    End Sub

    ''' <summary>
    ''' Settings go into AppGlobals before the file is written, so they apply for this session even
    ''' if saving fails. Errors go to Common.ShowError and the dialog closes either way.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdOK.Click


        Try
            Dim xmldoc As New System.Xml.XmlDocument
            Dim root As System.Xml.XmlElement

            ' 値を設定
            ' Oracle不具合対応
            AppGlobals.Bug4044091 = chkBug4044091.Checked
            ' 小数部の桁数
            AppGlobals.DecimalPlaces = CType(nudDecimalPlaces.Value, String)
            ' ファイル出力用フォント
            AppGlobals.GridFont = Me.m_font
            ' PL/SQL編集用フォント
            AppGlobals.EditorFont = Me.m_plFont
            ' DBMS_OUTPUTのバッファサイズ
            AppGlobals.OutputBufferSize = CType(nudOutputBuffer.Value, Integer)
            ' 実行時のソースを保存する
            AppGlobals.SaveSource = chkSaveSource.Checked

            ' The Finally block writes the elements after either load branch. RemoveAll drops
            ' every existing child and attribute, so the file ends up holding only the elements
            ' written below.
            Try
                xmldoc.Load(AppGlobals.OptionFileName)
                root = xmldoc.DocumentElement
                root.RemoveAll()
            Catch ex As IO.FileNotFoundException
                ' A missing options file is not an error; writing starts from an empty options
                ' root.
                xmldoc.LoadXml("<?xml version=""1.0""?><options></options>")
                root = xmldoc.DocumentElement
            Catch ex As Exception
                ' 不明なエラー: reported, and the file is written anew from an empty options root.
                Common.ShowError(ex, "")
                xmldoc.LoadXml("<?xml version=""1.0""?><options></options>")
                root = xmldoc.DocumentElement
            Finally
                Dim elem As System.Xml.XmlElement

                elem = xmldoc.CreateElement("OutputBuffer")
                ' The buffer size ranges from 0 to 1,000,000 in steps of 2000.
                elem.InnerText = CType(AppGlobals.OutputBufferSize, String)
                root.AppendChild(elem)
                elem = xmldoc.CreateElement("DecimalPlaces")
                elem.InnerText = AppGlobals.DecimalPlaces
                root.AppendChild(elem)
                elem = xmldoc.CreateElement("FontName")
                elem.InnerText = m_font.Name
                root.AppendChild(elem)
                elem = xmldoc.CreateElement("FontSize")
                elem.InnerText = CType(m_font.SizeInPoints, String)
                root.AppendChild(elem)
                elem = xmldoc.CreateElement("PlFontName")
                elem.InnerText = m_plFont.Name
                root.AppendChild(elem)
                elem = xmldoc.CreateElement("PlFontSize")
                elem.InnerText = CType(m_plFont.SizeInPoints, String)
                root.AppendChild(elem)
                elem = xmldoc.CreateElement("SaveSource")
                root.AppendChild(elem)
                ' Written as "True" or "False".
                elem.InnerText = CType(chkSaveSource.Checked, String)

                xmldoc.Save(AppGlobals.OptionFileName)
            End Try
            If Not (AppGlobals.GridFont.Equals(m_font)) Then
                AppGlobals.GridFont = m_font
            End If
            If Not (AppGlobals.EditorFont.Equals(m_plFont)) Then
                AppGlobals.EditorFont = m_plFont
            End If
        Catch ex As Exception
            Common.ShowError(ex, "")
        End Try

        Me.Close()
    End Sub


    ' PL/SQL編集用フォント設定
    Private Sub cmdPlFontExt_Click(ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdPlFontExt.Click

        dlgFont.Font = m_plFont
        If dlgFont.ShowDialog <> DialogResult.Cancel Then
            m_plFont = dlgFont.Font
            txtPlFont.Text = m_plFont.Name & ", " & m_plFont.SizeInPoints & "pt"
        End If

    End Sub

    Private Sub frmOption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tabpView.ResumeLayout(False)
        tabpAdvanced.ResumeLayout(False)
    End Sub

    Private Sub frmOption_Help(ByVal sender As Object, _
     ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested

        Common.ShowHelp(Me, "option.html")

    End Sub

End Class
