Option Strict On
Option Explicit On 

Partial Friend Class frmMessageBoxWithHelp

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Passes this form's help handler to Common.RouteHelp once the controls exist.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        Common.RouteHelp(Me, AddressOf frmMessageBoxWithHelp_HelpRequested)
    End Sub

    Friend Sub New(ByVal strMessage As String, ByVal strTitle As String, ByVal strTopic As String, ByVal intButtons As Integer)
        ' MyClass.New runs the parameterless constructor, so help routing is set up before the
        ' form is sized.
        MyClass.New()

        Dim intOldFormWidth, intOldFormHeight, intOldLabelWidth, intOldLabelHeight As Integer
        Dim intLabelWidthByMsg As Integer
        Dim intButtonTotalWidth As Integer
        Dim g As Graphics

        g = lblMessage.CreateGraphics()

        '初期のサイズを保持
        intOldFormWidth = Width
        intOldFormHeight = Height

        intOldLabelWidth = lblMessage.Width
        intOldLabelHeight = lblMessage.Height

        'タイトル
        Me.Text = strTitle

        'メッセージ
        lblMessage.Text = strMessage

        'ラベルの幅・高さをメッセージ内容から調整
        intLabelWidthByMsg = Convert.ToInt32(System.Math.Ceiling(g.MeasureString(strMessage, lblMessage.Font).Width))
        intButtonTotalWidth = cmdOK.Width + cmdCancel.Width + cmdHelp.Width
        ' The width is at least the three buttons plus twice the right margin (client width minus
        ' the Help button's right edge). For example, buttons of 75 px each with a 12 px margin
        ' give 249, so a 180 px message still gets a 249 px label.
        lblMessage.Width = System.Math.Max(intLabelWidthByMsg, intButtonTotalWidth + (ClientSize.Width - (cmdHelp.Left + cmdHelp.Width)) * 2)
        lblMessage.Height = Convert.ToInt32(System.Math.Ceiling(g.MeasureString(strMessage, lblMessage.Font).Height))
        g.Dispose()

        'フォームの大きさを表示に合わせて調整
        Width = intOldFormWidth - intOldLabelWidth + lblMessage.Width
        ' The form changes size by the same amount the label did; for example, form 300, old label
        ' 200 and new label 249 give a width of 349.
        Height = intOldFormHeight - intOldLabelHeight + lblMessage.Height

        'ヘルプトピックの設定
        Me.mstrTopic = strTopic

        'ボタンの設定
        Select Case intButtons
            ' With 0, OK moves into Cancel's place and Cancel shrinks to width 0; any other value
            ' keeps both buttons.
            Case 0 'OKボタンのみ
                cmdOK.Left = cmdCancel.Left
                cmdCancel.Width = 0
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' This topic is used both by the Help button and by help requests.
    ''' </summary>
    Private mstrTopic As String

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ShowHelp()
    End Sub

    Private Sub ShowHelp()
        Common.ShowHelp(Me, Me.mstrTopic)
    End Sub

    Private Sub frmMessageBoxWithHelp_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)
        Me.ShowHelp()
        ' Marking the event as handled stops it from being passed on to parent controls.
        hlpevent.Handled = True
    End Sub
End Class
