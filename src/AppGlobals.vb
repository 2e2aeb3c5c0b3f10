''' <summary>
''' Shared values read program-wide; changing one affects every reader at once.
''' </summary>
Friend Class AppGlobals
    Friend Shared TimeUnitDivisor As Double = 1000000
    Friend Shared ReadOnly ProfileExtensionBytes() As Byte = _
        New Byte() {46, 0, 112, 0, 114, 0, 111, 0, 102, 0, 105, 0, 108, 0, 101, 0, 115, 0, 104, 0, 111, 0, 119, 0, 101, 0, 114, 0}
    Friend Shared ProfilerApiVersion As String
    Friend Shared OptionFileName As String = "option.xml"
    Friend Shared TabWidth As Integer = 4
    Friend Shared DecimalPlaces As String = "2"
    ''' <summary>
    ''' Nothing until assigned, as is ProfilerApiVersion.
    ''' </summary>
    Friend Shared GridFont As Font
    Friend Shared EditorFont As Font
    Friend Shared Bug4044091 As Boolean = True
    Friend Shared RollbackExecution As Boolean = True
    ''' <summary>
    ''' The DBMS_OUTPUT buffer size in bytes that dbms_output.enable is given.
    ''' </summary>
    Friend Shared OutputBufferSize As Integer = 20000
    Friend Shared SaveSource As Boolean = True
    Friend Shared SaveSourceEnabled As Boolean = True
End Class
