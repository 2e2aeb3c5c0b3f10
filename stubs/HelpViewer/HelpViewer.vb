' A stand-in for the CHM help viewer that Mono's Help.ShowHelp starts (the program named by
' MONO_HELP_VIEWER). Mono hands it one argument, "FILE.chm::/topic"; it starts Debian's xchm with
' the form that opens that topic, "file:/absolute/path/FILE.chm#xchm:/topic".
Imports System.Diagnostics
Imports System.IO

Module HelpViewer
    Sub Main(ByVal args() As String)
        Dim parts() As String = args(0).Split(New String() {"::"}, 2, StringSplitOptions.None)
        Dim target As String = "file:" & Path.GetFullPath(parts(0))
        If parts.Length = 2 Then target &= "#xchm:" & parts(1)
        Process.Start("xchm", """" & target & """")
    End Sub
End Module
