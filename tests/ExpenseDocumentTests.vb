Imports System.Diagnostics
Imports Xunit

''' <summary>
''' Each test starts from a known database (the three document type groups of db/schema.sql and
''' the expenses it seeds) and drives the page served by run.sh.
''' </summary>
Public Class ExpenseDocumentTests

    ''' <summary>Runs SQL in the page's database as the mariadb client; returns its rows, tab separated.</summary>
    Private Shared Function Sql(ByVal query As String) As String
        Dim info As New ProcessStartInfo("mariadb", {"--default-character-set=utf8mb4", "-N", "-B", "expensedoc", "-e", query}) With {.RedirectStandardOutput = True}
        Using p = Process.Start(info)
            Dim rows = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
            Return rows.Trim().Replace(vbTab, "|").Replace(vbLf, ";")
        End Using
    End Function

    Private Shared Sub Seed(ByVal inserts As String)
        Sql("DELETE FROM expenselink; DELETE FROM expense; " & inserts)
    End Sub

    Private Const TwoExpenses As String = "INSERT INTO expense VALUES (1, 'ค่าเดินทาง', 'ต่างจังหวัด', 1, 2), (2, 'ค่าอาหาร', '', 0, 1); INSERT INTO expenselink VALUES (1, 1), (1, 2);"

    <Fact>
    Public Sub OpenListsExpensesByOrderingAndOpensInsertDialogWhenThereIsNone()
        Seed(TwoExpenses)
        Dim page As New PageClient
        Assert.Equal({"ค่าอาหาร", "ค่าเดินทาง"}, page.Names())
        Assert.Equal(3, page.Html.Split("type=""checkbox"" name=""CkblDocInsert$").Length - 1)
        Assert.Equal(3, page.Html.Split("type=""checkbox"" name=""CkbDocEdit$").Length - 1)
        Assert.False(page.Shown("Pnl1"))

        Seed("")
        page = New PageClient
        Assert.Empty(page.Names())
        Assert.True(page.Shown("Pnl1"))
    End Sub

End Class
