''' <summary>
''' Shared values read program-wide; changing one affects every reader at once.
''' </summary>
Friend Class AppGlobals
    Friend Shared SizeLimit As Double = 1000000
    Friend Shared ReadOnly ProfileExtensionBytes() As Byte = _
        New Byte() {46, 0, 112, 0, 114, 0, 111, 0, 102, 0, 105, 0, 108, 0, 101, 0, 115, 0, 104, 0, 111, 0, 119, 0, 101, 0, 114, 0}
    Friend Shared DataPath As String
    Friend Shared OptionFileName As String = "option.xml"
    Friend Shared DisplayCount As Integer = 4
    Friend Shared VersionText As String = "2"
    ''' <summary>
    ''' Nothing until assigned, as is DataPath.
    ''' </summary>
    Friend Shared PrimaryFont As Font
    Friend Shared SecondaryFont As Font
    Friend Shared EnableOption1 As Boolean = True
    Friend Shared EnableOption2 As Boolean = True
    ''' <summary>
    ''' 20000 ms is 20 seconds.
    ''' </summary>
    Friend Shared IntervalMilliseconds As Integer = 20000
    Friend Shared EnableOption3 As Boolean = True
    Friend Shared EnableOption4 As Boolean = True
End Class
