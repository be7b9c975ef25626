Imports System.Diagnostics
Imports Xunit

''' <summary>
''' Each test starts from a known database (the three document type groups of db/schema.sql and
''' the expenses it seeds) and drives the page served by run.sh.
''' </summary>
Public Class ExpenseDocumentTests

    ''' <summary>Runs SQL in the page's database as the mariadb client; returns its rows, tab separated.</summary>
    Private Shared Function Sql(ByVal query As String) As String
        ' -N drops the column header and -B prints tab-separated rows. utf8mb4 keeps the Thai text
        ' intact, so it compares equal to the strings in these tests.
        Dim info As New ProcessStartInfo("mariadb", {"--default-character-set=utf8mb4", "-N", "-B", "expensedoc", "-e", query}) With {.RedirectStandardOutput = True}
        Using p = Process.Start(info)
            Dim rows = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' A failing SQL statement gives a nonzero exit code and fails the test right here,
            ' instead of returning partial output.
            Assert.Equal(0, p.ExitCode)
            ' Turns the output into one line: rows "1<tab>A" and "2<tab>B" become "1|A;2|B". No
            ' rows gives "".
            Return rows.Trim().Replace(vbTab, "|").Replace(vbLf, ";")
        End Using
    End Function

    Private Shared Sub Seed(ByVal inserts As String)
        ' Links are deleted before expenses, and the seed inserts run in the same client call, so
        ' every test starts from exactly these rows.
        Sql("DELETE FROM expenselink; DELETE FROM expense; " & inserts)
    End Sub

    ''' <summary>
    ''' Expense 1 has Ordering 2, Costing 1 and links to groups 1 and 2. Expense 2 has Ordering 1,
    ''' an empty description and no links, so it is listed first.
    ''' </summary>
    Private Const TwoExpenses As String = "INSERT INTO expense VALUES (1, 'ค่าเดินทาง', 'ต่างจังหวัด', 1, 2), (2, 'ค่าอาหาร', '', 0, 1); INSERT INTO expenselink VALUES (1, 1), (1, 2);"

    ''' <summary>
    ''' A snapshot of both tables, compared before and after an action to prove nothing was saved.
    ''' </summary>
    Private Const AllRows As String = "SELECT * FROM expense; SELECT * FROM expenselink"

    <Fact>
    Public Sub OpenListsExpensesByOrderingAndOpensInsertDialogWhenThereIsNone()
        Seed(TwoExpenses)
        Dim page As New PageClient
        Assert.Equal({"ค่าอาหาร", "ค่าเดินทาง"}, page.Names())
        ' One check box per document type group in each dialog, so three for the three seeded
        ' groups.
        Assert.Equal(3, page.Html.Split("type=""checkbox"" name=""CkblDocInsert$").Length - 1)
        Assert.Equal(3, page.Html.Split("type=""checkbox"" name=""CkbDocEdit$").Length - 1)
        ' "" means the response's script leaves the insert popup alone; with no expenses, the page
        ' opens it on load.
        Assert.Equal("", page.Popup("Pnl1"))

        Seed("")
        page = New PageClient
        Assert.Empty(page.Names())
        Assert.Equal("block", page.Popup("Pnl1"))
    End Sub

    <Fact>
    Public Sub InsertOpensClearedDialogAndSavesUnderTheNextIDWithCheckedGroups()
        Seed("")
        Dim page As New PageClient
        ' Stale values are posted with the click, and the dialog must come back cleared.
        page.Click("ImgInsert", "TxtExpenseName", "เก่า", "CkblDocInsert$0", "1")
        Assert.Equal("", page.Value("TxtExpenseName"))
        Assert.Empty(page.Checked("CkblDocInsert"))
        Assert.Equal("block", page.Popup("Pnl1"))

        ' Check box names use the 0-based position, so $0 and $2 carry group values 1 and 3.
        ' Starting from an empty table, the two saves get IDs 1 and 2.
        page.Click("BtnInsert", "TxtExpenseName", "ค่าที่พัก", "TxtExpenseDesp", "โรงแรม", "RbtnCostingInsert", "0", "TxtOrdering", "7", "CkblDocInsert$0", "1", "CkblDocInsert$2", "3")
        page.Click("ImgInsert")
        ' TxtExpenseDesp still holds the cleared value, so an empty description is stored.
        page.Click("BtnInsert", "TxtExpenseName", "ค่าน้ำมัน", "RbtnCostingInsert", "1", "TxtOrdering", "3", "CkblDocInsert$1", "2")
        Assert.Equal("1|ค่าที่พัก|โรงแรม|0|7;2|ค่าน้ำมัน||1|3", Sql("SELECT * FROM expense ORDER BY ExpenseID"))
        Assert.Equal("1|1;1|3;2|2", Sql("SELECT * FROM expenselink ORDER BY ExpenseID, DocumentTypeGroupID"))
        Assert.Equal({"ค่าน้ำมัน", "ค่าที่พัก"}, page.Names())
        Assert.Equal("none", page.Popup("Pnl1"))
    End Sub

    <Theory>
    <InlineData("ImgInsert", "BtnInsert", "TxtExpenseName", "", "กรุณากรอกชื่อรายงาน")>
    <InlineData("ImgInsert", "BtnInsert", "TxtOrdering", "", "กรุณากรอกหมายเลขจัดเรียง")>
    <InlineData("ImgInsert", "BtnInsert", "TxtOrdering", "99999999999", "กรุณากรอกหมายเลขจัดเรียง")>
    <InlineData("ImgUpdate", "BtnUpdate", "TxtExpenseNameEdit", "", "กรุณากรอกชื่อรายงาน")>
    <InlineData("ImgUpdate", "BtnUpdate", "TxtOrderingEdit", "", "กรุณากรอกหมายเลขจัดเรียง")>
    <InlineData("ImgUpdate", "BtnUpdate", "TxtOrderingEdit", "99999999999", "กรุณากรอกหมายเลขจัดเรียง")>
    Public Sub SavingWithoutNameOrWithOrderingThatIsNoIntegerAlertsAndSavesNothing(ByVal open As String, ByVal save As String, ByVal box As String, ByVal text As String, ByVal alert As String)
        Seed(TwoExpenses)
        Dim before = Sql(AllRows)
        Dim page As New PageClient
        page.Click(If(open = "ImgUpdate", page.RowButton("ค่าอาหาร", open), open))
        ' The fields are applied in order and a later pair replaces an earlier one, so box and
        ' text override the valid defaults. 99999999999 lies outside the Integer range.
        page.Click(save, "TxtExpenseName", "ใหม่", "TxtOrdering", "9", box, text, "CkblDocInsert$0", "1", "CkbDocEdit$2", "3")
        Assert.Contains("alert('" & alert & " ')", page.Html)
        Assert.Equal(before, Sql(AllRows))
    End Sub

    <Fact>
    Public Sub ExpandShowsTheLinkedGroupsAndCollapseHidesThem()
        Seed(TwoExpenses)
        Dim page As New PageClient
        page.Click(page.RowButton("ค่าเดินทาง", "ImgSearch"))
        ' Expense 1's two linked groups, in group ID order.
        Assert.Equal({"ใบเสร็จรับเงิน", "ใบกำกับภาษี"}, page.Groups("ค่าเดินทาง"))
        Assert.Contains("menu_minus.gif", page.Html)

        page.Click(page.RowButton("ค่าเดินทาง", "ImgSearch"))
        Assert.Empty(page.Groups("ค่าเดินทาง"))
        Assert.DoesNotContain("menu_minus.gif", page.Html)

        page.Click(page.RowButton("ค่าอาหาร", "ImgSearch"))
        ' An expense without links shows an empty nested grid.
        Assert.Empty(page.Groups("ค่าอาหาร"))
    End Sub

    <Fact>
    Public Sub EditFillsTheDialogAndSavesFieldsAndLinks()
        Seed(TwoExpenses & "INSERT INTO expenselink VALUES (2, 3);")
        Dim page As New PageClient
        ' Opening one row and then another must leave the dialog filled from the last row.
        page.Click(page.RowButton("ค่าอาหาร", "ImgUpdate"))
        page.Click(page.RowButton("ค่าเดินทาง", "ImgUpdate"))
        Assert.Equal({"ค่าเดินทาง", "ต่างจังหวัด", "2"}, {page.Value("TxtExpenseNameEdit"), page.Value("TxtExpenseDespEdit"), page.Value("TxtOrderingEdit")})
        Assert.Equal({"1"}, page.Checked("RbtnCostingEdit"))
        Assert.Equal({"1", "2"}, page.Checked("CkbDocEdit"))
        Assert.Equal("block", page.Popup("Pnl2"))

        ' Nothing unchecks boxes $0 and $1, so only group 3 stays checked, and the saved links
        ' become 1|3. Ordering 0 moves the expense to the top.
        page.Click("BtnUpdate", "TxtExpenseNameEdit", "ค่าเดินทางไกล", "RbtnCostingEdit", "0", "TxtOrderingEdit", "0", "CkbDocEdit$0", Nothing, "CkbDocEdit$1", Nothing, "CkbDocEdit$2", "3")
        Assert.Equal("1|ค่าเดินทางไกล|ต่างจังหวัด|0|0;2|ค่าอาหาร||0|1", Sql("SELECT * FROM expense ORDER BY ExpenseID"))
        Assert.Equal("1|3;2|3", Sql("SELECT * FROM expenselink ORDER BY ExpenseID"))
        Assert.Equal({"ค่าเดินทางไกล", "ค่าอาหาร"}, page.Names())
        Assert.Equal({"ใบสำคัญจ่าย"}, page.Groups("ค่าเดินทางไกล"))
        Assert.Equal("none", page.Popup("Pnl2"))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheExpenseAndItsLinksUntilTheGridIsEmpty()
        Seed(TwoExpenses)
        Dim page As New PageClient
        ' Deleting an expense also removes its links, leaving expenselink empty.
        page.Click(page.RowButton("ค่าเดินทาง", "ImgDelete"))
        Assert.Equal("2|ค่าอาหาร||0|1", Sql("SELECT * FROM expense"))
        Assert.Equal("", Sql("SELECT * FROM expenselink"))
        Assert.Equal({"ค่าอาหาร"}, page.Names())

        page.Click(page.RowButton("ค่าอาหาร", "ImgDelete"))
        Assert.Equal("", Sql("SELECT * FROM expense"))
        Assert.Empty(page.Names())
    End Sub

    <Fact>
    Public Sub CancelClosesEitherDialogWithoutSaving()
        Seed(TwoExpenses)
        Dim before = Sql(AllRows)
        Dim page As New PageClient
        page.Click("ImgInsert")
        ' The cancel image still posts the typed values, yet the popup script is not emitted and
        ' the tables stay unchanged.
        page.Click("ImgBtnCancel", "TxtExpenseName", "ใหม่", "TxtOrdering", "9")
        Assert.Equal("", page.Popup("Pnl1"))
        page.Click(page.RowButton("ค่าอาหาร", "ImgUpdate"))
        page.Click("ImgBtnCancel2", "TxtExpenseNameEdit", "ใหม่")
        Assert.Equal("", page.Popup("Pnl2"))
        Assert.Equal(before, Sql(AllRows))
    End Sub

End Class
