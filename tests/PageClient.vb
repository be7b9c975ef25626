Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' Drives the served page as a browser without script does: GET, then full postbacks that carry
''' the form's current fields (hidden, text, checked boxes and radios) and the clicked control.
''' </summary>
Public Class PageClient
    Private ReadOnly http As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Private ReadOnly url As String = If(Environment.GetEnvironmentVariable("EXPENSE_URL"), "http://127.0.0.1:8087/ExpenseDocument.aspx")
    Public Html As String

    Public Sub New()
        Html = http.GetStringAsync(url).Result
    End Sub

    ''' <summary>Posts the form, changed by fields (Nothing unchecks or clears), with control clicked.</summary>
    Public Sub Click(ByVal control As String, ParamArray fields() As String)
        Dim form As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim attr = Regex.Matches(tag.Value, "(\w+)=""([^""]*)""").ToDictionary(Function(m) m.Groups(1).Value, Function(m) WebUtility.HtmlDecode(m.Groups(2).Value))
            Dim kind = attr("type")
            If kind = "hidden" OrElse kind = "text" OrElse ((kind = "checkbox" OrElse kind = "radio") AndAlso attr.ContainsKey("checked")) Then
                form(attr("name")) = If(attr.ContainsKey("value"), attr("value"), "")
            End If
        Next
        For k = 0 To fields.Length - 1 Step 2
            form.Remove(fields(k))
            If fields(k + 1) IsNot Nothing Then form(fields(k)) = fields(k + 1)
        Next
        If control.StartsWith("Btn") Then
            form(control) = "บันทึก"
        Else
            form(control & ".x") = "3"
            form(control & ".y") = "3"
        End If
        Dim response = http.PostAsync(url, New FormUrlEncodedContent(form)).Result
        Html = response.Content.ReadAsStringAsync().Result
        Assert.True(response.IsSuccessStatusCode, Html)
    End Sub

    ''' <summary>The name of a button in the grid row that shows the expense named.</summary>
    Public Function RowButton(ByVal expenseName As String, ByVal button As String) As String
        Return "GvExpense$" & Regex.Match(Html, "GvExpense_(ctl\d+)_LblExpenseName_\d+"">" & expenseName & "<").Groups(1).Value & "$" & button
    End Function

    Public Function Names() As String()
        Return Regex.Matches(Html, "LblExpenseName_\d+"">([^<]*)<").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>The group names shown in the nested grid of the row that shows the expense named.</summary>
    Public Function Groups(ByVal expenseName As String) As String()
        Dim row = Regex.Match(Html, "LblExpenseName_\d+"">" & expenseName & "<.*?(LblExpenseName_|id=""LblError"")", RegexOptions.Singleline).Value
        Return Regex.Matches(row, "<td>([^<]+)</td>").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>Whether the response runs the script that opens the popup panel.</summary>
    Public Function Shown(ByVal panel As String) As Boolean
        Return Regex.IsMatch(Html, "(?<!\{)document\.getElementById\('" & panel & "'\)\.style\.display='block'")
    End Function

    Public Function Value(ByVal name As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(Html, "name=""" & Regex.Escape(name) & """[^>]*?value=""([^""]*)""").Groups(1).Value)
    End Function

    Public Function Checked(ByVal list As String) As String()
        Return Regex.Matches(Html, "name=""" & Regex.Escape(list) & "[^""]*"" value=""(\d+)"" checked=""checked""").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function
End Class
