Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Threading

Public Class HelpTests
    Inherits InFolder

    <Test> Public Sub F1OnALoginFieldStartsTheViewerAtTheLoginTopic()
        ' A viewer of the test's own that writes down what it was asked to show.
        Dim viewer As String = Path.Combine(Folder, "viewer")
        ' The viewer script writes every argument it gets into this file, so the test can read
        ' back which help topic was asked for.
        Dim asked As String = Path.Combine(Folder, "asked")
        ' echo puts a newline after the arguments, which the Trim in the assertion removes.
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & asked & """" & vbLf)
        ' The script runs only once it is executable, and WaitForExit makes sure of that before
        ' Main starts.
        Diagnostics.Process.Start("chmod", "+x " & viewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Ui.On(Of frmLogin)(Sub(f)
                               ' Mono raises F1's HelpRequested on the focused control.
                               GetType(Control).GetMethod("OnHelpRequested", BindingFlags.NonPublic Or BindingFlags.Instance) _
                                       .Invoke(Ui.Find(Of TextBox)(f, "txtUser"), {New HelpEventArgs(Point.Empty)})
                               Ui.Click(f, "&Cancel")
                           End Sub)
        Ui.Run(AddressOf Common.Main)
        ' The viewer runs as a process of its own and may write after Run returns, so this polls
        ' for up to 50 × 100 ms = 5 s. If the file never appears, ReadAllText throws and the test
        ' fails.
        For i As Integer = 1 To 50
            If File.Exists(asked) Then Exit For
            Thread.Sleep(100)
        Next
        Assert.That(File.ReadAllText(asked).Trim, Iz.EqualTo("ProfileShower.chm::/login.html"))
    End Sub
End Class
