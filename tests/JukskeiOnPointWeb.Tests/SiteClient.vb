''' <summary>
''' Drives the site over HTTP as a browser does: one cookie jar for the session, and every click
''' posts the page's own form (its hidden fields and text boxes) to the form's action.
''' </summary>
Public Class SiteClient
    Public Shared ReadOnly Root As New Uri(If(Environment.GetEnvironmentVariable("JUKSKEI_SITE"), "http://localhost:8080/"))
    Private ReadOnly http As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Private address As Uri
    Public Property Html As String

    Public Sub Open(path As String)
        address = New Uri(Root, path)
        Html = http.GetStringAsync(address).Result
    End Sub

    ''' <summary>Clicks the button; fields are name, value pairs typed into the boxes first.</summary>
    Public Sub Click(button As String, ParamArray fields As String())
        Dim form As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim type = Attribute(input.Value, "type")
            If type = "hidden" OrElse type = "text" Then form(Attribute(input.Value, "name")) = If(Attribute(input.Value, "value"), "")
        Next
        form(button) = Attribute(Control(button), "value")
        For i = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        address = New Uri(address, Attribute(Regex.Match(Html, "<form\b[^>]*>").Value, "action"))
        Dim response = http.PostAsync(address, New FormUrlEncodedContent(form)).Result
        response.EnsureSuccessStatusCode()
        Html = response.Content.ReadAsStringAsync().Result
    End Sub

    ''' <summary>The tag of the control with this id, or Nothing when the page does not render it.</summary>
    Public Function Control(id As String) As String
        Dim m = Regex.Match(Html, "<\w+\b[^>]*\bid=""" & id & """[^>]*>")
        Return If(m.Success, m.Value, Nothing)
    End Function

    ''' <summary>The text of a label.</summary>
    Public Function Text(id As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(Html, "<span\b[^>]*\bid=""" & id & """[^>]*>(.*?)</span>").Groups(1).Value)
    End Function

    ''' <summary>The cells of a grid, header row first.</summary>
    Public Function Grid(id As String) As List(Of String())
        Dim table = Regex.Match(Html, "<table\b[^>]*\bid=""" & id & """[^>]*>(.*?)</table>", RegexOptions.Singleline).Groups(1).Value
        Return Regex.Matches(table, "<tr\b[^>]*>(.*?)</tr>", RegexOptions.Singleline).
            Select(Function(row) Regex.Matches(row.Groups(1).Value, "<t[hd]\b[^>]*>(.*?)</t[hd]>", RegexOptions.Singleline).
                Select(Function(cell) WebUtility.HtmlDecode(cell.Groups(1).Value)).ToArray()).
            Where(Function(cells) cells.Length > 0).ToList()
    End Function

    Public Shared Function Attribute(tag As String, name As String) As String
        Dim m = Regex.Match(If(tag, ""), "\b" & name & "=""([^""]*)""")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function
End Class
