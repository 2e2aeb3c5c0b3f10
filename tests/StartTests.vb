Imports System.IO

<Assembly: Apartment(Threading.ApartmentState.STA)>

''' <summary>Each test runs in a folder of its own, where the program keeps its files.</summary>
Public MustInherit Class InFolder
    Protected Folder As String

    <SetUp> Public Sub MakeFolder()
        Folder = Path.Combine(Path.GetTempPath(), "a0test-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        Environment.SetEnvironmentVariable("ORACLE_STANDIN_DIR", Folder)
        ' Settings that a test's login or options may have changed for the whole process.
        AppGlobals.SaveSource = True
        AppGlobals.SaveSourceEnabled = True
        AppGlobals.DecimalPlaces = "2"
        Licensed(-1)
    End Sub

    ''' <summary>Sets CheckLicense's cached state: 1 starts a test behind the check, -1 unchecked.</summary>
    Friend Shared Sub Licensed(Optional ByVal state As Integer = 1)
        GetType(Common).GetField("licenseState", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, state)
    End Sub
End Class

Public Class StartTests
    Inherits InFolder

    <Test> Public Sub StartShowsLoginRefusesAnEmptyUserAndCancelEndsMain()
        Dim seen As New List(Of String)
        Dim title As String = Nothing
        Ui.On(Of frmLogin)(Sub(f)
                               title = f.Text
                               Ui.Click(f, "&Login")
                           End Sub)
        Ui.Answer(seen)
        Ui.On(Of frmLogin)(Sub(f) Ui.Click(f, "&Cancel"))
        Ui.Run(AddressOf Common.Main)
        Assert.That(title, Iz.EqualTo("Profile Shower for PL/SQL - Login"))
        Assert.That(seen, Iz.EqualTo({"ユーザーを入力してください。"}))
    End Sub
End Class
