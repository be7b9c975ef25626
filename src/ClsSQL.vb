Imports System.Data.Odbc

Namespace ClsSQLForWeb

    ''' <summary>
    ''' The statements of the expense page. Every member takes an open connection; the Boolean
    ''' ones return False when the statement fails and put its error text into msg.
    ''' </summary>
    Public Class ClsSQL

        ''' <summary>
        ''' Binds each value to the next positional "?" marker in sql, so callers must pass values
        ''' in the same order as the markers appear in the text. The parameter name "?" does not
        ''' bind by name.
        ''' </summary>
        Private Function Command(ByVal cnn As OdbcConnection, ByVal sql As String, ByVal ParamArray values() As Object) As OdbcCommand
            Dim cmd As New OdbcCommand(sql, cnn)
            For Each value As Object In values
                cmd.Parameters.AddWithValue("?", value)
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' Runs the query on the caller's already open connection. A statement that matches no rows
        ''' yields an empty table with its columns, not Nothing.
        ''' </summary>
        Private Function Fill(ByVal cnn As OdbcConnection, ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim tbl As New DataTable
            Using da As New OdbcDataAdapter(Command(cnn, sql, values))
                da.Fill(tbl)
            End Using
            Return tbl
        End Function

        ''' <summary>
        ''' Only OdbcException is turned into False with its message in msg; any other exception
        ''' reaches the caller. On success, msg keeps whatever value the caller gave it.
        ''' </summary>
        Private Function Execute(ByVal cnn As OdbcConnection, ByVal sql As String, ByRef msg As String, ByVal ParamArray values() As Object) As Boolean
            Try
                Command(cnn, sql, values).ExecuteNonQuery()
                Return True
            Catch ex As OdbcException
                msg = ex.Message
                Return False
            End Try
        End Function

        Public Function documenttypegroup(ByVal cnn As OdbcConnection) As DataTable
            Return Fill(cnn, "SELECT DocumentTypeGroupID, GroupName FROM documenttypegroup ORDER BY DocumentTypeGroupID")
        End Function

        ''' <summary>
        ''' Rows sort by Ordering, and ties fall back to ExpenseID. For example, expense 2 with
        ''' Ordering 1 is listed before expense 1 with Ordering 2.
        ''' </summary>
        Public Function expense(ByVal cnn As OdbcConnection) As DataTable
            Return Fill(cnn, "SELECT ExpenseID, ExpenseName, ExpenseDesp, Costing, Ordering FROM expense ORDER BY Ordering, ExpenseID")
        End Function

        ''' <summary>
        ''' The inner join keeps only links whose group row exists, so each returned row carries the
        ''' group's name beside its ID.
        ''' </summary>
        Public Function expenseLink(ByVal cnn As OdbcConnection, ByVal ExpenseID As Integer) As DataTable
            Return Fill(cnn, "SELECT g.DocumentTypeGroupID, g.GroupName FROM expenselink l INNER JOIN documenttypegroup g ON g.DocumentTypeGroupID = l.DocumentTypeGroupID WHERE l.ExpenseID = ? ORDER BY g.DocumentTypeGroupID", ExpenseID)
        End Function

        ''' <summary>
        ''' Returns the linked group IDs alone, in no guaranteed order.
        ''' </summary>
        Public Function SearchDocumentTypeGroupByExpenseID(ByVal cnn As OdbcConnection, ByVal ExpenseID As Integer) As DataTable
            Return Fill(cnn, "SELECT DocumentTypeGroupID FROM expenselink WHERE ExpenseID = ?", ExpenseID)
        End Function

        ''' <summary>The next free ID of the table: its highest field value + 1, or 1 when it is empty.</summary>
        Public Function SelectMaxID(ByVal cnn As OdbcConnection, ByVal table As String, ByVal field As String) As Integer
            ' The table and field names are pasted into the text rather than bound, because "?"
            ' can only stand for values. For example, with a highest ID of 7 the result is 8; on
            ' an empty table MAX gives NULL, IFNULL turns it into 0, and the result is 1.
            Return CInt(Command(cnn, "SELECT IFNULL(MAX(" & field & "), 0) + 1 FROM " & table).ExecuteScalar())
        End Function

        Public Function InsertExpense(ByVal cnn As OdbcConnection, ByVal ExpenseID As Integer, ByVal ExpenseName As String, ByVal ExpenseDesp As String, ByVal Costing As Integer, ByVal Ordering As Integer, ByRef msg As String) As Boolean
            ' The values follow the column list one for one, so ExpenseID goes first here.
            Return Execute(cnn, "INSERT INTO expense (ExpenseID, ExpenseName, ExpenseDesp, Costing, Ordering) VALUES (?, ?, ?, ?, ?)", msg, ExpenseID, ExpenseName, ExpenseDesp, Costing, Ordering)
        End Function

        Public Function UpdateExpense(ByVal cnn As OdbcConnection, ByVal ExpenseID As Integer, ByVal ExpenseName As String, ByVal ExpenseDesp As String, ByVal Costing As Integer, ByVal Ordering As Integer, ByRef msg As String) As Boolean
            ' ExpenseID is passed last because its marker sits in the WHERE clause after the four
            ' SET markers. An ID that matches no row changes nothing and still returns True.
            Return Execute(cnn, "UPDATE expense SET ExpenseName = ?, ExpenseDesp = ?, Costing = ?, Ordering = ? WHERE ExpenseID = ?", msg, ExpenseName, ExpenseDesp, Costing, Ordering, ExpenseID)
        End Function

        Public Function InsertExpenselink(ByVal cnn As OdbcConnection, ByVal ExpenseID As Integer, ByVal DocumentTypeGroupID As Integer, ByRef msg As String) As Boolean
            ' Adds one link row per call, so linking an expense to several groups takes one call
            ' per group.
            Return Execute(cnn, "INSERT INTO expenselink (ExpenseID, DocumentTypeGroupID) VALUES (?, ?)", msg, ExpenseID, DocumentTypeGroupID)
        End Function

        Public Function DeleteExpense(ByVal cnn As OdbcConnection, ByVal ExpenseID As Integer, ByRef msg As String) As Boolean
            ' Removes only the expense row; its expenselink rows stay unless DeleteExpenselinkAll
            ' is called too.
            Return Execute(cnn, "DELETE FROM expense WHERE ExpenseID = ?", msg, ExpenseID)
        End Function

        Public Function DeleteExpenselinkAll(ByVal cnn As OdbcConnection, ByVal ExpenseID As Integer, ByRef msg As String) As Boolean
            ' Removes every link of the expense at once. When there are no links, zero rows are
            ' affected and the result is still True.
            Return Execute(cnn, "DELETE FROM expenselink WHERE ExpenseID = ?", msg, ExpenseID)
        End Function

    End Class

End Namespace
