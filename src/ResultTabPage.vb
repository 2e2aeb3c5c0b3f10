Partial Friend Class ResultTabPage

    ''' <summary>
    ''' Controls are built by InitializeComponent first; the tab caption is then set here, so it
    ''' replaces any caption given in the designer.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        Me.InitializeComponent()
        Me.Text = "実行結果"

    End Sub

    ''' <summary>
    ''' Reads and writes txtResult.Text directly, so this property and the displayed result are
    ''' always the same text.
    ''' </summary>
    Friend Property ResultText() As String
        Get
            Return txtResult.Text
        End Get
        Set(ByVal Value As String)
            txtResult.Text = Value
        End Set
    End Property


    ''' <summary>
    ''' Passes straight through to txtResult's caret position; for example, setting it to
    ''' ResultText.Length puts the caret at the end.
    ''' </summary>
    Friend Property ResultSelectionStart() As Integer
        Get
            Return txtResult.SelectionStart
        End Get
        Set(ByVal Value As Integer)
            txtResult.SelectionStart = Value
        End Set
    End Property
End Class
