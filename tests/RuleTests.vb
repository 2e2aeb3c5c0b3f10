Imports System.Data.OracleClient
Imports System.Reflection

''' <summary>The rules that the jobs rest on.</summary>
Public Class RuleTests
    Inherits InFolder

    <Test> Public Sub ANumberColumnFormatsNumbersAndShowsNullTextForNull()
        Dim column As New NumberColumn With {.Format = "N2"}
        ' val2string is private, so it is reached by reflection through the column instance.
        Dim shown As Func(Of Object, Object) = Function(v) GetType(NumberColumn).GetMethod("val2string", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(column, {v})
        ' The expected value uses the same culture's N2 format, so the test holds in any culture.
        Assert.That(shown(1234.5), Iz.EqualTo((1234.5).ToString("N2")))
        Assert.That(shown(DBNull.Value), Iz.EqualTo(""))
        Assert.That(shown("abc"), Iz.EqualTo("abc"))
    End Sub

    <Test> Public Sub CheckLicenseKeepsItsStateUntilAskedToCheckAgain()
        Dim seen As New List(Of String)
        Dim results As New List(Of Boolean)
        ' The file does not exist. The first check returns False, and it shows no message, since
        ' the one box answered below belongs to the folder.
        Common.LicenseFile = IO.Path.Combine(Folder, "none")
        Ui.Answer(seen)
        Ui.Run(Sub()
                   results.Add(Common.CheckLicense(False))
                   ' A folder cannot be read: a message shows each time the file is read.
                   Common.LicenseFile = Folder
                   ' With False, the cached state is kept and the folder is not read, so this
                   ' gives False without a message.
                   results.Add(Common.CheckLicense(False))
                   ' With True, the folder is read. This shows the single expected message and
                   ' gives False.
                   results.Add(Common.CheckLicense(True))
                   StartTests.Licensed()
                   ' Licensed sets the cached state to 1. This check returns True, and it shows no
                   ' second box, which Run would report as a window left waiting.
                   results.Add(Common.CheckLicense(True))
               End Sub)
        Assert.That(results, Iz.EqualTo({False, False, False, True}))
        Assert.That(seen.Count, Iz.EqualTo(1), "only the check asked for reads the file again")
    End Sub

    <Test> Public Sub ExecuteSqlsRunsInNumericOrderAndGoesOnAfterAFailure()
        Dim conn As New OracleConnection("User=scott;Data Source=db1")
        conn.Open()
        Common.Cmd = New OracleCommand With {.Connection = conn}
        Dim seen As New List(Of String)
        ' Five answers are queued, one for each drop that fails on a fresh database with nothing
        ' to drop.
        For i As Integer = 1 To 5
            Ui.Answer(seen)
        Next
        Ui.Run(Sub() Common.ExecuteSqls("/sqls/proftab/drop/sql", "@id"))
        conn.Close()
        ' The first nine characters are the ORA code. The one different code fourth pins down that
        ' the statements ran in numeric @id order and that the run went on after each failure.
        Assert.That(seen.Select(Function(m) m.Substring(0, 9)), Iz.EqualTo({"ORA-00942", "ORA-00942", "ORA-00942", "ORA-02289", "ORA-00942"}))
    End Sub
End Class
