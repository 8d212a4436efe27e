' Drives feed/News_AddDept.aspx on the site that ./start serves, as a browser does, each test in a section of its own.
Public Class NewsAddDeptTests
    ''' <summary>
    ''' Redirects are not followed, so tests can read the 302 Location header themselves.
    ''' </summary>
    Private ReadOnly Client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {.BaseAddress = New Uri("http://127.0.0.1:8080/")}
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a section from 2 upward with
    ''' no categories. Section 1 is left for the fixed-title check.
    ''' </summary>
    Private ReadOnly PageUrl As String = "feed/News_AddDept.aspx?SectionID=" & New Random().Next(2, Integer.MaxValue)
    Private Response As HttpResponseMessage
    Private Html As String

    ''' <summary>
    ''' Signs in as staff 1, then loads the page so Html holds the hidden fields the first postback
    ''' needs.
    ''' </summary>
    Public Sub New()
        Open("Logout.aspx?StaffID=1")
        Open(PageUrl)
    End Sub

    Private Sub Open(ByVal Url As String)
        Response = Client.GetAsync(Url).Result
        Html = Response.Content.ReadAsStringAsync().Result
    End Sub

    ' Posts the form back with its hidden fields and these name, value pairs.
    Private Sub PostBack(ByVal ParamArray Fields() As String)
        Dim form As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input [^>]*type=""hidden""[^>]*>")
            ' Keeps each hidden input's name and value, such as view state, exactly as written in
            ' the markup.
            form(Regex.Match(input.Value, "name=""([^""]*)").Groups(1).Value) = Regex.Match(input.Value, "value=""([^""]*)").Groups(1).Value
        Next
        For i As Integer = 0 To Fields.Length - 1 Step 2
            ' Even entries are names and odd entries are values; these overwrite any hidden field
            ' of the same name.
            form(Fields(i)) = Fields(i + 1)
        Next
        Response = Client.PostAsync(PageUrl, New FormUrlEncodedContent(form)).Result
        Html = Response.Content.ReadAsStringAsync().Result
    End Sub

    Private Sub Save(ByVal Name As String, ByVal Description As String)
        PostBack("txtName", Name, "txtDescript", Description, "btnSave", "Save")
    End Sub

    Private Sub Click(ByVal Row As Integer, ByVal Link As String)
        ' Row 0 becomes gvResult$ctl02$Link, because the header row takes ctl01.
        PostBack("__EVENTTARGET", "gvResult$ctl0" & (Row + 2) & "$" & Link)
    End Sub

    Private Function Rows() As String
        ' Joins the first two cells of each row with a comma and the rows with "|", for example
        ' "Sport,Games|Music,Songs".
        Return String.Join("|", Regex.Matches(Html, "<td>([^<]*)</td><td>([^<]*)</td>").Cast(Of Match).Select(Function(m) m.Groups(1).Value & "," & m.Groups(2).Value))
    End Function

    <Fact>
    Public Sub SignedOut_RedirectsToLogout()
        Open("Logout.aspx")
        Open(PageUrl)
        Assert.Equal("/Logout.aspx", Response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub Page_ShowsTheSectionTitleAndOnlyItsCategories()
        ' The random section has no title, so its span is empty. A category saved here must not
        ' appear under section 1.
        Assert.Contains("<span id=""SectionName""></span>", Html)
        Save("Elsewhere", "")
        Open("feed/News_AddDept.aspx?SectionID=1")
        Assert.Contains(">ข่าวประชาสัมพันธ์</span>", Html)
        Assert.DoesNotContain("Elsewhere", Html)
    End Sub

    <Fact>
    Public Sub Save_AddsEachCategoryAndClearsTheBoxes()
        Save("Sport", "Games")
        Save("ข่าวกีฬา", "ฟุตบอล")
        Assert.Equal("Sport,Games|ข่าวกีฬา,ฟุตบอล", Rows())
        ' After saving, the name box is rendered with no value attribute.
        Assert.Contains("<input type=""text"" name=""txtName"" id=""txtName"" />", Html)
    End Sub

    <Fact>
    Public Sub Save_ThatTheDatabaseRefuses_AlertsAndAddsNothing()
        ' Uses a 300-character name that the database refuses.
        Save(New String("x"c, 300), "")
        Assert.Contains("alert(", Html)
        Open(PageUrl)
        Assert.Contains("No Data.", Html)
    End Sub

    <Fact>
    Public Sub Edit_FillsTheBoxesWithThatRow()
        Save("Sport", "Games")
        Save("Music", "Songs")
        Click(1, "lnkEdit")
        Assert.Contains("value=""Music""", Html)
        Assert.Contains("value=""Songs""", Html)
        Assert.Contains("id=""btnUpdate""", Html)
        Assert.Contains("id=""btnCancel""", Html)
        Assert.DoesNotContain("id=""btnSave""", Html)
    End Sub

    <Fact>
    Public Sub Update_ChangesThatRowOnly()
        Save("Sport", "Games")
        Save("Music", "Songs")
        Click(1, "lnkEdit")
        PostBack("txtName", "Film", "txtDescript", "Movies", "btnUpdate", "Update")
        ' Update answers with a redirect, and following it reloads the list.
        Open(Response.Headers.Location.OriginalString)
        Assert.Equal("Sport,Games|Film,Movies", Rows())
    End Sub

    <Fact>
    Public Sub Cancel_ReturnsToThePlainList()
        Save("Sport", "Games")
        Click(0, "lnkEdit")
        PostBack("btnCancel", "Cancel")
        Open(Response.Headers.Location.OriginalString)
        Assert.Contains("id=""btnSave""", Html)
        Assert.DoesNotContain("id=""btnUpdate""", Html)
        Assert.Equal("Sport,Games", Rows())
    End Sub

    <Fact>
    Public Sub Delete_RemovesThatRowAndSaysNoDataWhenNoneIsLeft()
        Save("Sport", "Games")
        Save("Music", "Songs")
        ' Deleting the first row leaves Music in its place, so clicking row 0 again removes that
        ' row too.
        Click(0, "lnkDeleted")
        Assert.Equal("Music,Songs", Rows())
        Click(0, "lnkDeleted")
        Assert.Contains("No Data.", Html)
        Assert.DoesNotContain("Music", Html)
    End Sub
End Class
