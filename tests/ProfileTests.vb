Imports System.Data.OracleClient

Public Class ProfileTests
    Inherits InFolder

    Private Const Block As String = "begin" & vbLf & "  dbms_output.put_line('hello');" & vbLf & "  p1;" & vbLf & _
            "  dbms_output.put_line('bye');" & vbLf & "end;"

    ''' <summary>Runs DDL on the stand-in as SCOTT on db1, as a person would in SQL*Plus.</summary>
    Friend Shared Sub Sql(ParamArray statements() As String)
        Dim conn As New OracleConnection("User=scott;Password=tiger;Data Source=db1;")
        conn.Open()
        For Each text As String In statements
            Dim cmd As New OracleCommand With {.Connection = conn, .CommandText = text}
            cmd.ExecuteNonQuery()
        Next
        conn.Close()
    End Sub

    ''' <summary>Logs in as SCOTT on db1 through Main, creating the tables when offered, then works in the main window.</summary>
    Friend Shared Sub InMainWindow(ByVal work As Action(Of frmExecute), Optional ByVal createTables As Boolean = True)
        Ui.On(Of frmLogin)(Sub(f)
                               Ui.Find(Of TextBox)(f, "txtUser").Text = "scott"
                               Ui.Find(Of ComboBox)(f, "cboAlias").Text = "db1"
                               Ui.Click(f, "&Login")
                           End Sub)
        If createTables Then Ui.On(Of frmMessageBoxWithHelp)(Sub(f) Ui.Click(f, "&OK"))
        Ui.On(Of frmExecute)(Sub(f)
                                 work(f)
                                 f.Close()
                             End Sub)
        Ui.Run(AddressOf Common.Main)
    End Sub

    Friend Shared Function TabTexts(ByVal f As frmExecute) As String()
        Return (From p As TabPage In CType(Ui.Field(f, "tabResults"), TabControl).TabPages Select p.Text).ToArray
    End Function

    <Test> Public Sub ProfilingABlockShowsItsOutputUnitsAndLines()
        Sql("create or replace procedure p1 is" & vbLf & "begin" & vbLf & "  dbms_output.put_line('in p1');" & vbLf & "  null;" & vbLf & "end;")
        Dim tabs() As String = Nothing
        Dim output As String = Nothing
        Dim units As Integer
        Dim seen As New List(Of String)
        InMainWindow(Sub(f)
                         Ui.On(Of frmRunName)(Sub(d)
                                                  d.txtRunComment.Text = "first"
                                                  Ui.Click(d, "&OK")
                                              End Sub)
                         Ui.Answer(seen)
                         CType(Ui.Field(f, "rtxtProcedure"), RichTextBox).Text = Block
                         Ui.Invoke(f, "ProfileDatabase")
                         tabs = TabTexts(f)
                         output = CType(CType(Ui.Field(f, "tabResults"), TabControl).TabPages(tabs.Length - 1), ResultTabPage).ResultText
                         units = CType(Ui.Field(f, "dataMasterUnit"), DataTable).Rows.Count
                     End Sub)
        Assert.That(tabs, Iz.EqualTo({"ユニット", "[2]<anonymous>", "[3]SCOTT.P1", "実行結果"}))
        Assert.That(output, Iz.EqualTo("hello" & vbLf & "in p1" & vbLf & "bye" & vbLf))
        Assert.That(units, Iz.EqualTo(4))
        Assert.That(seen.Count, Iz.EqualTo(1), "the unlicensed notice after a run")
    End Sub
End Class
