Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Npgsql
Imports Xunit

''' <summary>
''' Drives the site that site.sh serves over HTTP as a browser does, on rows that each test inserts
''' (their descriptions start with "test ") and removes.
''' </summary>
Public Class SettingsPageTests
    Implements IDisposable

    Const Site As String = "http://127.0.0.1:8080"
    Const Page As String = "/EMR/DiabeticPassportSettings.aspx"
    ''' <summary>
    ''' Resolved from the test binaries' directory, so the tests read the same web.config and log
    ''' file as the site.
    ''' </summary>
    Shared ReadOnly SiteRoot As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../src"))
    Shared ReadOnly Settings As XDocument = XDocument.Load(Path.Combine(SiteRoot, "web.config"))
    Shared ReadOnly ConnectionString As String = Settings.Descendants("add").First(Function(a) a.@name = "CAS").@connectionString
    ''' <summary>
    ''' The site maps "~" through MapPath. Swapping it for the site root points the tests at that
    ''' same file.
    ''' </summary>
    Shared ReadOnly LogFile As String = Settings.Descendants("add").First(Function(a) a.@key = "LogFile").@value.Replace("~", SiteRoot)

    ''' <summary>
    ''' xUnit builds a new instance for each test. ON CONFLICT DO NOTHING lets this insert repeat
    ''' without failing, and the procedure row is never deleted.
    ''' </summary>
    Public Sub New()
        Sql("INSERT INTO procedure_master VALUES ('TESTPROC', 'Test procedure') ON CONFLICT DO NOTHING")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Removes every row AddRow made, since AddRow gives each description the "test " prefix.
        Sql("DELETE FROM diabetic_passport_master WHERE dpc_desc LIKE 'test %'")
    End Sub

    Private Shared Function Sql(ByVal text As String, ParamArray values() As Object) As Object
        Using cn As New NpgsqlConnection(ConnectionString), cmd As New NpgsqlCommand(text, cn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            cn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Sub AddRow(ByVal type As String, ByVal desc As String, ByVal pdCode As String, ByVal vitals As String, ByVal order As Integer, ByVal resultType As String, ByVal fieldType As String, ByVal listData As String)
        ' NULLIF stores an empty procedure code as NULL, the same way the save does.
        Sql("INSERT INTO diabetic_passport_master (dpc_type, dpc_desc, pd_code, dpc_vitalfield, dpn_order, dpc_resulttype, dpc_fieldtype, dpc_dropdowndata) " &
            "VALUES (@p0, @p1, NULLIF(@p2, ''), @p3, @p4, @p5, @p6, @p7)", type, "test " & desc, pdCode, vitals, order, resultType, fieldType, listData)
    End Sub

    Private Shared Function Stored(ByVal desc As String, ByVal column As String) As String
        ' The ::text cast makes numbers compare as strings, such as "7". A NULL or a missing row
        ' converts to "".
        Return Convert.ToString(Sql("SELECT " & column & "::text FROM diabetic_passport_master WHERE dpc_desc = @p0", "test " & desc))
    End Function

    ''' <summary>Signs in through the stand-in, which returns to the page; html is the page.</summary>
    Private Shared Function Open(ByVal query As String, ByRef html As String) As HttpClient
        ' The cookie container keeps the session cookie from the sign-in, so later requests on
        ' this client stay signed in.
        Dim client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
        ' The client follows the redirect back to ReturnUrl, so the string returned is the
        ' settings page itself.
        html = client.GetStringAsync(Site & "/SignIn.axd?UserCode=TESTER&ReturnUrl=" & WebUtility.UrlEncode(Page & query)).Result
        Return client
    End Function

    ''' <summary>What a browser posts from the page: each named input that is not disabled, and each list's selected option.</summary>
    Private Shared Function FormOf(ByVal html As String) As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        ' Last value wins when a name repeats. An input without a value posts "".
        For Each tag As Match In Regex.Matches(html, "<input [^>]*>")
            If Not tag.Value.Contains("disabled") Then form(Regex.Match(tag.Value, "name=""([^""]*)""").Groups(1).Value) = WebUtility.HtmlDecode(Regex.Match(tag.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        For Each list As Match In Regex.Matches(html, "<select name=""([^""]*)""[\s\S]*?</select>")
            ' A list with no option marked selected posts "".
            form(list.Groups(1).Value) = Regex.Match(list.Value, "selected=""selected"" value=""([^""]*)""").Groups(1).Value
        Next
        Return form
    End Function

    ''' <summary>The name prefix of the row that shows this description, such as rptTemplate$ctl01$.</summary>
    Private Shared Function RowOf(ByVal form As Dictionary(Of String, String), ByVal desc As String) As String
        ' For example, the key rptTemplate$ctl01$hdnName with value "test pulse" gives
        ' rptTemplate$ctl01$. First throws when no row shows the description.
        Return form.First(Function(f) f.Key.EndsWith("$hdnName") And f.Value = "test " & desc).Key.Replace("hdnName", "")
    End Function

    Private Shared Function Save(ByVal client As HttpClient, ByVal query As String, ByVal form As Dictionary(Of String, String)) As String
        ' Names the button as the postback source. The hidden inputs FormOf collected are posted
        ' back with it.
        form("__EVENTTARGET") = "btSave"
        Return client.PostAsync(Site & Page & query, New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
    End Function

    <Theory>
    <InlineData("", "D", "Diabetic Passport Settings")>
    <InlineData("C", "C", "Cardiology Data Comparison Settings")>
    <InlineData("S", "S", "SOFA Page Settings")>
    Public Sub Page_ShowsTheTitleAndOnlyTheRowsOfItsType(ByVal query As String, ByVal type As String, ByVal title As String)
        ' Each type gets a list row (procedure TESTPROC, field type L, data "Yes,No") and a text
        ' row (no procedure, vitals BP, field type D).
        For Each t As String In {"D", "C", "S"}
            AddRow(t, t & " list", "TESTPROC", "", 1, "R", "L", "Yes,No")
            AddRow(t, t & " text", "", "BP", 2, "B", "D", "")
        Next
        Dim html As String = Nothing
        ' An empty query opens the page with no Type, and the first case expects the "D" rows and
        ' title.
        Open(If(query = "", "", "?Type=" & query), html)

        Assert.Matches("id=""divTitle""[^>]*>\s*" & title & "</div>", html)
        For Each t As String In {"D", "C", "S"}
            ' A row shows only on the page of its own type.
            Assert.Equal(t = type, html.Contains("test " & t & " list"))
        Next
        Dim form = FormOf(html), list = RowOf(form, type & " list"), text = RowOf(form, type & " text")
        ' txtProcedure shows the joined procedure description, not the code.
        Assert.Equal({"R", "L", "Yes,No", "Test procedure"}, {form(list & "cmbResultType"), form(list & "cmbFieldType"), form(list & "txtDropdownData"), form(list & "txtProcedure")})
        Assert.Equal({"B", "D", "BP"}, {form(text & "cmbResultType"), form(text & "cmbFieldType"), form(text & "txtVitals")})
        Assert.Matches("name=""" & Regex.Escape(list) & "txtDropdownData""[^>]*class=""Mandatory""", html)
        ' A non-list row's list-data input is disabled, so FormOf leaves it out.
        Assert.False(form.ContainsKey(text & "txtDropdownData"))
    End Sub

    <Fact>
    Public Sub Save_StoresTheEditedRowsWithTheUser()
        AddRow("Q", "pulse", "", "PULSE", 1, "N", "T", "")
        Dim html As String = Nothing
        ' Q is not among D, C or S. The test relies only on the rows stored with type Q.
        Dim client = Open("?Type=Q", html), form = FormOf(html), row = RowOf(form, "pulse")
        ' The quotes typed in the list data are expected to be gone both from the stored value and
        ' from the redisplayed page.
        form(row & "hdnOrder") = "7" : form(row & "hdnPdcode") = "TESTPROC" : form(row & "hdnField") = "F" : form(row & "cmbResultType") = "V" : form(row & "cmbFieldType") = "L" : form(row & "txtDropdownData") = "a,'b'"

        html = Save(client, "?Type=Q", form)

        Assert.Contains("ShowError('Info','Data Saved Successfully');", html)
        ' us_code comes from the signed-in user code TESTER, not from the form.
        Assert.Equal({"7", "TESTPROC", "F", "V", "L", "a,b", "TESTER"}, {"dpn_order", "pd_code", "dpc_vitalfield", "dpc_resulttype", "dpc_fieldtype", "dpc_dropdowndata", "us_code"}.Select(Function(c) Stored("pulse", c)))
        Assert.Contains("value=""a,b""", html)
    End Sub

    <Fact>
    Public Sub Page_SendsAVisitorWithNoSessionToSignIn()
        ' No cookies and no redirect following, so the first answer itself is checked.
        Using client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False})
            Dim answer = client.GetAsync(Site & Page & "?Type=C").Result
            Assert.Equal(HttpStatusCode.Found, answer.StatusCode)
            ' The raw URL /EMR/DiabeticPassportSettings.aspx?Type=C is URL-encoded with lowercase
            ' hex, giving %2f, %3f and %3d.
            Assert.Equal("/SignIn.axd?ReturnUrl=%2fEMR%2fDiabeticPassportSettings.aspx%3fType%3dC", answer.Headers.Location.OriginalString)
        End Using
    End Sub

    <Theory>
    <InlineData("", "", "T", "Enter any procedure or Vitals")>
    <InlineData("", "F", "T", "Enter any procedure")>
    <InlineData("", "BP", "L", "Enter List Data")>
    <InlineData(Nothing, Nothing, Nothing, "Enter Details")>
    Public Sub Save_StopsAtTheFirstRowThatFailsACheck(ByVal pdCode As String, ByVal vitals As String, ByVal fieldType As String, ByVal message As String)
        ' The Nothing case adds no rows, so type Z has nothing to save and the page answers "Enter
        ' Details".
        If pdCode IsNot Nothing Then
            AddRow("Z", "valid", "", "BP", 1, "N", "T", "")
            AddRow("Z", "failing", pdCode, vitals, 2, "N", fieldType, "")
        End If
        Dim html As String = Nothing
        Dim client = Open("?Type=Z", html)

        ' The valid row comes first, so a failure on the second row must also keep the first one
        ' from being written.
        html = Save(client, "?Type=Z", FormOf(html))

        Assert.Contains("ShowError('Warning','" & message & "');", html)
        ' The valid row's us_code stays NULL (read as ""), so no row was saved.
        Assert.Equal("", Stored("valid", "us_code"))
        Dim answer = FormOf(html)
        ' After a list-data failure, the failing row's list-data input comes back enabled.
        If message = "Enter List Data" Then Assert.True(answer.ContainsKey(RowOf(answer, "failing") & "txtDropdownData"))
    End Sub

    <Fact>
    Public Sub Save_RefusedByTheDatabase_AnswersFailedAndChangesNothing()
        AddRow("Q", "first", "", "BP", 1, "N", "T", "")
        AddRow("Q", "second", "", "", 2, "N", "T", "")
        Dim html As String = Nothing
        Dim client = Open("?Type=Q", html), form = FormOf(html)
        form(RowOf(form, "first") & "hdnOrder") = "9"
        ' The first row is valid and the second has a procedure code that no procedure_master row
        ' holds, which the database is expected to refuse.
        form(RowOf(form, "second") & "hdnPdcode") = "NO SUCH PROCEDURE"

        Assert.Contains("ShowError('Warning','Failed to save Data');", Save(client, "?Type=Q", form))
        ' The first row's order stays 1 rather than 9, because its update was rolled back with the
        ' rest.
        Assert.Equal("1", Stored("first", "dpn_order"))
    End Sub

    <Fact>
    Public Sub Save_WritesAnErrorInItsHandlerToTheLog()
        AddRow("Q", "order", "", "BP", 1, "N", "T", "")
        Dim html As String = Nothing
        Dim client = Open("?Type=Q", html), form = FormOf(html)
        ' 99999999999 is larger than the Int32 maximum of 2147483647, so the handler overflows
        ' before it reaches the database.
        form(RowOf(form, "order") & "hdnOrder") = "99999999999"
        ' Only text appended after this length is searched, so entries from earlier runs cannot
        ' match.
        Dim logged As Long = If(File.Exists(LogFile), New FileInfo(LogFile).Length, 0)

        Save(client, "?Type=Q", form)

        Assert.Matches("Method : SaveTemplate , Exception: .*overflow[\s\S]*System.OverflowException", File.ReadAllText(LogFile).Substring(CInt(logged)))
        ' The stored order is unchanged, so the overflow stopped the save.
        Assert.Equal("1", Stored("order", "dpn_order"))
    End Sub
End Class
