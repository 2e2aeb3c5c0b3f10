Imports System.Reflection

''' <summary>
''' Answers the program's windows for the tests. Each step waits until its kind of window is the
''' top one, then acts on it from that window's message loop. Past the deadline every window is
''' closed, so no test waits on a person.
''' </summary>
Friend Module Ui
    Private ReadOnly steps As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private WithEvents ticker As Timer
    Private deadline As DateTime
    Private quietTicks As Integer
    Private timedOut As Boolean
    Private failure As Exception

    Friend Sub [On](Of T As Form)(ByVal act As Action(Of T))
        steps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))( _
                Function(f) TypeOf f Is T, Sub(f) act(CType(f, T))))
    End Sub

    ''' <summary>A message box: the action gets its text and the box.</summary>
    Friend Sub OnMessage(ByVal act As Action(Of String, Form))
        steps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))( _
                Function(f) f.GetType.Name = "MessageBoxForm", Sub(f) act(MessageText(f), f)))
    End Sub

    ''' <summary>A message box answered with this button; its text is added to the list.</summary>
    Friend Sub Answer(ByVal seen As List(Of String), Optional ByVal button As String = "OK")
        OnMessage(Sub(text, box)
                      seen.Add(text)
                      Click(box, button)
                  End Sub)
    End Sub

    Friend Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>Clicks the button with this text anywhere on the window.</summary>
    Friend Sub Click(ByVal parent As Control, ByVal text As String)
        Dim found As Button = FindButton(parent, text)
        If found Is Nothing Then Throw New ArgumentException("no button " & text & " on " & parent.Text)
        found.PerformClick()
    End Sub

    Private Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text = text Then Return CType(c, Button)
            Dim inner As Button = FindButton(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks the control at this point with the button messages that Mono's X11 driver hands to its window.</summary>
    Friend Sub ClickAt(ByVal target As Control, ByVal where As Drawing.Point)
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each msg As Integer In {&H201, &H202}
            Dim m As Message = Message.Create(target.Handle, msg, New IntPtr(If(msg = &H201, 1, 0)), New IntPtr(where.Y << 16 Or where.X))
            wndProc.Invoke(target, {m})
        Next
    End Sub

    Friend Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    Friend Function Field(ByVal owner As Object, ByVal name As String) As Object
        Return owner.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
    End Function

    ''' <summary>Calls a private method of the owner, as its event handler would.</summary>
    Friend Function Invoke(ByVal owner As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return owner.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(owner, args)
    End Function

    ''' <summary>Runs the job with the queued steps; fails when a step was never reached.</summary>
    Friend Sub Run(ByVal job As Action, Optional ByVal seconds As Integer = 30)
        deadline = DateTime.Now.AddSeconds(seconds)
        timedOut = False
        failure = Nothing
        ticker = New Timer With {.Interval = 100}
        ticker.Start()
        Try
            job()
        Finally
            ticker.Stop()
            Dim left As Integer = steps.Count
            steps.Clear()
            If failure IsNot Nothing Then Throw New Exception("a step failed", failure)
            Assert.That(timedOut, Iz.False, "a window was left waiting")
            Assert.That(left, Iz.EqualTo(0), "steps not reached")
        End Try
    End Sub

    Private Function TopForm() As Form
        Dim top As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Visible Then top = f
        Next
        Return top
    End Function

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ticker.Tick
        Dim top As Form = TopForm()
        If top Is Nothing Then Return
        If DateTime.Now > deadline Then
            timedOut = True
            If top.GetType.Name = "MessageBoxForm" Then
                CType(top.GetType.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(top), Button())(0).PerformClick()
            Else
                top.Close()
            End If
            Return
        End If
        If quietTicks > 0 Then
            quietTicks -= 1
            Return
        End If
        If steps.Count > 0 AndAlso steps.Peek().Key(top) Then
            Dim act As Action(Of Form) = steps.Dequeue().Value
            quietTicks = 3
            top.BeginInvoke(New MethodInvoker(Sub()
                                                  Try
                                                      act(top)
                                                  Catch ex As Exception
                                                      If failure Is Nothing Then failure = ex
                                                  End Try
                                              End Sub))
        End If
    End Sub
End Module
