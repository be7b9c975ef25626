' Manages expense records and their links to document type groups. The first load fills two
' checkbox lists with the groups and binds the expense grid; later postbacks insert, edit, delete
' or expand rows. Every data call goes through getInfo on the ODBC connection opened at the start
' of each request and closed at unload. Row buttons find their row through a TabIndex set during
' row binding. The edit dialog passes the chosen ExpenseID to the save handler through session
' state.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.Web.Configuration

Imports System.Data.Odbc
Imports POSMySQL
Imports ClsSQLForWeb

Partial Class Expense_ExpenseDocument
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Opened in Page_Load on every request, including postbacks, so event handlers, which run
    ''' after Load, always have a connection; Page_Unload closes it.
    ''' </summary>
    Dim objCnn As New OdbcConnection
    Dim getCnn As New POSMySQL.POSControl.CDBUtil
    Dim getInfo As New ClsSQL

    ''' <summary>
    ''' Shared loop counter reused by several handlers; each loop resets it, so no value carries
    ''' between methods.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Running data-row number during grid binding. The page object is new on each request, so
    ''' numbering starts at 0 for the one bind a request performs.
    ''' </summary>
    Dim index As Integer


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objCnn = getCnn.EstablishConnection()
        ' On postbacks, the lists and grid come back from view state, which keeps checkbox
        ' selections and the row buttons' TabIndex values.
        If Not IsPostBack Then
            Call DocumentTypeGroup()
            Call DocumentTypeGroupForEdit()
            Call GridViewExpense()
        End If

    End Sub

    ''' <summary>
    ''' The insert and edit dialogs each get their own list of the same groups, keyed by
    ''' DocumentTypeGroupID, which later becomes the link value.
    ''' </summary>
    Private Sub DocumentTypeGroup()
        Dim tbl As DataTable
        tbl = getInfo.documenttypegroup(objCnn)
        CkblDocInsert.DataValueField = "DocumentTypeGroupID"
        CkblDocInsert.DataTextField = "GroupName"
        CkblDocInsert.DataSource = tbl
        CkblDocInsert.DataBind()
    End Sub

    Private Sub GridViewExpense()
        Dim tb As DataTable
        tb = getInfo.expense(objCnn)
        ' With no expenses, the grid is left unbound and the insert dialog opens so the first
        ' record can be entered.
        If tb.Rows.Count > 0 Then
            GvExpense.DataSource = tb
            GvExpense.DataBind()
        Else
            ModalPopupExtender1.Show()
        End If
    End Sub

    Private Sub DocumentTypeGroupForEdit()
        Dim tbl As DataTable
        tbl = getInfo.documenttypegroup(objCnn)
        CkbDocEdit.DataValueField = "DocumentTypeGroupID"
        CkbDocEdit.DataTextField = "GroupName"
        CkbDocEdit.DataSource = tbl
        CkbDocEdit.DataBind()
    End Sub

    Protected Sub GvExpense_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles GvExpense.RowDataBound
        ' Header and footer rows are skipped, so index counts only data rows. With three expenses,
        ' rows 0, 1 and 2 get TabIndex 0, 1 and 2, which the click handlers use to address
        ' GvExpense.Rows and DataKeys.
        If e.Row.RowType = DataControlRowType.DataRow Then

            Dim ImgSearch As ImageButton = CType(e.Row.Cells(0).FindControl("ImgSearch"), ImageButton)
            Dim ImgDelete As ImageButton = CType(e.Row.Cells(0).FindControl("ImgDelete"), ImageButton)
            Dim ImgUpdate As ImageButton = CType(e.Row.Cells(0).FindControl("ImgUpdate"), ImageButton)

            ImgSearch.CommandArgument = index.ToString
            ImgSearch.TabIndex = index

            ImgDelete.CommandArgument = index.ToString
            ImgDelete.TabIndex = index

            ImgUpdate.CommandArgument = index.ToString
            ImgUpdate.TabIndex = index

            index = index + 1

        End If
    End Sub


    ''' <summary>
    ''' Toggles the nested link grid under a row. The plus icon means collapsed and the minus icon
    ''' means expanded.
    ''' </summary>
    Protected Sub ImgSearch_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim Img As ImageButton = GvExpense.Rows(sender.tabindex).FindControl("ImgSearch")
        Dim gv As GridView = CType(GvExpense.Rows(sender.tabindex).FindControl("GvExpenseLink"), GridView)

        If Img.ImageUrl = "~/Images/menu_plus.gif" Then
            ' Links are queried only when the child grid is still empty. Later expands just show
            ' the rows already bound and kept in view state.
            If gv.Rows.Count = 0 Then

                Dim tb As DataTable = getInfo.expenseLink(objCnn, GvExpense.DataKeys.Item(sender.tabindex).Value)
                If tb.Rows.Count > 0 Then

                    Session("DtExpenseLink") = tb
                    gv.DataSource = tb
                    gv.DataBind()

                    Img.ImageUrl = "~/Images/menu_minus.gif"
                    gv.Visible = True
                Else
                    Img.ImageUrl = "~/Images/menu_minus.gif"
                    gv.DataSource = Nothing
                    gv.DataBind()
                    gv.Visible = False
                End If

            Else
                Img.ImageUrl = "~/Images/menu_minus.gif"
                gv.Visible = True
            End If
        ElseIf Img.ImageUrl = "~/Images/menu_minus.gif" Then
            gv.Visible = False
            Img.ImageUrl = "~/Images/menu_plus.gif"
        End If
    End Sub

    Protected Sub BtnInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnInsert.Click
        ' The name must be non-empty and the ordering a whole number: for example, "12" passes,
        ' while "1.5" or "" shows an alert and stops before any write.
        If TxtExpenseName.Text = "" Then
            ScriptManager.RegisterStartupScript(Page, GetType(String), "Test", "<script>alert('กรุณากรอกชื่อรายงาน ')</script>", False)
            Exit Sub
        ElseIf Not Integer.TryParse(TxtOrdering.Text, Nothing) Then
            ScriptManager.RegisterStartupScript(Page, GetType(String), "Test", "<script>alert('กรุณากรอกหมายเลขจัดเรียง ')</script>", False)
            Exit Sub
        Else
            Dim ExpenseID As Integer
            ' The value returned here is used as the key of the new expense and of each link row
            ' inserted below.
            ExpenseID = getInfo.SelectMaxID(objCnn, "expense", "ExpenseID")

            Dim msg As String = ""
            If getInfo.InsertExpense(objCnn, ExpenseID, TxtExpenseName.Text, TxtExpenseDesp.Text, CInt(RbtnCostingInsert.SelectedValue), CInt(TxtOrdering.Text), msg) = False Then
                LblError.Text = msg
                Exit Sub
            End If

            ' Each checked group adds one link row. A failing insert shows its message and stops,
            ' leaving the expense and any earlier links in place.
            For i = 0 To CkblDocInsert.Items.Count - 1
                If CkblDocInsert.Items.Item(i).Selected Then
                    If getInfo.InsertExpenselink(objCnn, ExpenseID, CkblDocInsert.Items.Item(i).Value, msg) = False Then
                        LblError.Text = msg
                        Exit Sub
                    End If
                End If
            Next

            ' Rebinding shows the new row. The dialog is closed only after every write has
            ' succeeded, so on an error it stays open with the message.
            Call GridViewExpense()
            ModalPopupExtender1.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Clears the insert dialog before opening it, so values from an earlier insert do not carry
    ''' over.
    ''' </summary>
    Protected Sub ImgInsert_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImgInsert.Click
        TxtExpenseDesp.Text = ""
        TxtExpenseName.Text = ""
        TxtOrdering.Text = ""
        For i = 0 To CkblDocInsert.Items.Count - 1
            CkblDocInsert.Items(i).Selected = False
        Next
        ModalPopupExtender1.Show()
    End Sub

    Protected Sub ImgDelete_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        ' sender is late-bound; its TabIndex, set in RowDataBound, selects the row's DataKey.
        Dim ID As Integer = GvExpense.DataKeys.Item(sender.tabindex).Value
        Dim msg As String = ""
        Try

            ' Links are deleted only after the expense row is deleted, and the grid is refreshed
            ' only when both deletes succeed; a failed delete shows its error.
            If getInfo.DeleteExpense(objCnn, ID, msg) Then
                If getInfo.DeleteExpenselinkAll(objCnn, ID, msg) Then
                    Dim DT As DataTable = getInfo.expense(objCnn)
                    If DT.Rows.Count > 0 Then
                        GvExpense.DataSource = DT
                        GvExpense.DataBind()
                    Else
                        ' Binding Nothing clears the grid when the last expense was deleted.
                        ' Calling GridViewExpense here would instead open the insert dialog.
                        GvExpense.DataSource = Nothing
                        GvExpense.DataBind()
                    End If
                Else
                    LblError.Text = msg
                End If
            Else
                LblError.Text = msg
            End If

        Catch ex As Exception
            LblError.Text = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Copies the row's labels into the edit dialog and stores the ExpenseID in session for
    ''' BtnUpdate_Click, which runs on a later request.
    ''' </summary>
    Protected Sub ImgUpdate_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim ExpenseID As Integer = GvExpense.DataKeys.Item(sender.tabindex).Value
        Session("ExpenseID") = ExpenseID

        Dim lbl As Label
        Dim ID As Integer
        lbl = GvExpense.Rows(sender.tabindex).FindControl("LblExpenseName")
        TxtExpenseNameEdit.Text = lbl.Text
        lbl = GvExpense.Rows(sender.tabindex).FindControl("LblExpenseDesp")
        TxtExpenseDespEdit.Text = lbl.Text
        lbl = GvExpense.Rows(sender.tabindex).FindControl("LblCosting")
        RbtnCostingEdit.SelectedValue = lbl.Text
        lbl = GvExpense.Rows(sender.tabindex).FindControl("LblOrdering")
        TxtOrderingEdit.Text = lbl.Text


        ' Clears every checkbox first, so only the groups linked to this expense end up checked.
        For i = 0 To CkbDocEdit.Items.Count - 1
            CkbDocEdit.Items(i).Selected = False
        Next

        Dim dt As DataTable
        dt = getInfo.SearchDocumentTypeGroupByExpenseID(objCnn, ExpenseID)
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                ID = dt.Rows(i).Item("DocumentTypeGroupID")
                For j As Integer = 0 To CkbDocEdit.Items.Count - 1
                    ' The numeric group ID is compared with the item's string value. For example,
                    ' ID 3 checks the item whose value is "3".
                    If ID = CkbDocEdit.Items(j).Value Then
                        CkbDocEdit.Items(j).Selected = True
                    End If
                Next
            Next
        End If

        ModalPopupExtender2.Show()

    End Sub


    Protected Sub BtnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        If TxtExpenseNameEdit.Text = "" Then
            ScriptManager.RegisterStartupScript(Page, GetType(String), "Test", "<script>alert('กรุณากรอกชื่อรายงาน ')</script>", False)
            Exit Sub
        ElseIf Not Integer.TryParse(TxtOrderingEdit.Text, Nothing) Then
            ScriptManager.RegisterStartupScript(Page, GetType(String), "Test", "<script>alert('กรุณากรอกหมายเลขจัดเรียง ')</script>", False)
            Exit Sub
        Else
            Try
                Dim ExpenseID As Integer = Session("ExpenseID")

                Dim msg As String = ""
                If getInfo.UpdateExpense(objCnn, ExpenseID, TxtExpenseNameEdit.Text, TxtExpenseDespEdit.Text, CInt(RbtnCostingEdit.SelectedValue), CInt(TxtOrderingEdit.Text), msg) = False Then
                    LblError.Text = msg
                    Exit Sub
                End If
                ' Links are replaced rather than merged: all existing links are removed, then one
                ' is inserted for each checked group.
                If getInfo.DeleteExpenselinkAll(objCnn, ExpenseID, msg) = False Then
                    LblError.Text = msg
                    Exit Sub
                End If
                For i = 0 To CkbDocEdit.Items.Count - 1
                    If CkbDocEdit.Items(i).Selected Then
                        If getInfo.InsertExpenselink(objCnn, ExpenseID, CkbDocEdit.Items(i).Value, msg) = False Then
                            LblError.Text = msg
                            Exit Sub
                        End If
                    End If
                Next
                Call GridViewExpense()
                '----------------------------------หา index---
                Dim num As Integer = 0
                For i = 0 To GvExpense.Rows.Count - 1
                    If GvExpense.DataKeys(i).Value.ToString = ExpenseID Then
                        num = i
                        Exit For
                    End If
                Next
                '--------------------------------------------
                Dim img As ImageButton = CType(GvExpense.Rows(num).FindControl("ImgSearch"), ImageButton)
                Dim gv As GridView = CType(GvExpense.Rows(num).FindControl("GvExpenseLink"), GridView)

                ' The edited row's link grid is rebound and shown at once, so the new links are
                ' visible without another click.
                Dim tb As DataTable = getInfo.expenseLink(objCnn, ExpenseID)
                If tb.Rows.Count > 0 Then
                    Session("DtExpenseLink") = tb
                    gv.DataSource = tb
                    gv.DataBind()

                    img.ImageUrl = "~/Images/menu_minus.gif"
                    gv.Visible = True
                Else
                    img.ImageUrl = "~/Images/menu_minus.gif"
                    ' An expense left with no links gets its expand button disabled, so it cannot
                    ' be toggled on later requests until the grid is rebuilt.
                    img.Enabled = False
                    gv.DataSource = Nothing
                    gv.DataBind()
                    gv.Visible = False
                End If

                ModalPopupExtender2.Hide()
            Catch ex As Exception
                LblError.Text = ex.ToString
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs at the end of every request and pairs with the connection opened in Page_Load.
    ''' </summary>
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        objCnn.Close()
    End Sub

End Class
