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

    ''' <summary>Posts the form, changed by fields (name, value, ...; Nothing unchecks), with control clicked.</summary>
    Public Sub Click(ByVal control As String, ParamArray fields() As String)
        Dim form As New Dictionary(Of String, String)
        For Each attr In Inputs()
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

    ''' <summary>The attributes of each input element of the page.</summary>
    Private Function Inputs() As IEnumerable(Of Dictionary(Of String, String))
        Return Regex.Matches(Html, "<input [^>]*>").Select(Function(tag) Regex.Matches(tag.Value, "(\w+)=""([^""]*)""").ToDictionary(Function(m) m.Groups(1).Value, Function(m) WebUtility.HtmlDecode(m.Groups(2).Value)))
    End Function

    Public Function Value(ByVal name As String) As String
        Dim box = Inputs().Single(Function(attr) attr("name") = name)
        Return If(box.ContainsKey("value"), box("value"), "")
    End Function

    ''' <summary>The values checked in a check box or radio button list.</summary>
    Public Function Checked(ByVal list As String) As String()
        Return Inputs().Where(Function(attr) attr.ContainsKey("checked") AndAlso attr("name").StartsWith(list)).Select(Function(attr) attr("value")).ToArray()
    End Function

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
        Return Regex.Matches(row, "<td>\s*([^<\s][^<]*?)\s*</td>").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>What the response's script does to the popup panel: "block" opens it, "none" closes it, "" leaves it.</summary>
    Public Function Popup(ByVal panel As String) As String
        Return Regex.Match(Html, "(?<!\{)document\.getElementById\('" & panel & "'\)\.style\.display='(\w+)'").Groups(1).Value
    End Function
End Class
