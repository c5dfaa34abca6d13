Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Npgsql
Imports Xunit

''' <summary>
''' Drives ~/CRM/CRMGroups.aspx as served by start.sh, over HTTP, with the database seeded here.
''' </summary>
Public Class CRMGroupsTests
    ''' <summary>
    ''' Tests reach the site only over HTTP at this address, so it must already be running before
    ''' the suite starts.
    ''' </summary>
    Private Const BaseUrl As String = "http://127.0.0.1:8080"
    Private Const PageUrl As String = BaseUrl & "/CRM/CRMGroups.aspx"
    ''' <summary>
    ''' The tests seed and alter this database and expect the page to show the result, so it must be
    ''' the same database the site's "CRM" connection string reads.
    ''' </summary>
    Private Const Database As String = "Host=localhost;Database=crm;Username=crm;Password=crm"
    ''' <summary>
    ''' Climbs four folders up from the test output directory to reach the site's App_Data log,
    ''' which AddToLogFile appends to.
    ''' </summary>
    Private Shared ReadOnly LogFile As String = Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "src", "App_Data", "ErrorLog.log")

    ''' <summary>
    ''' xUnit builds a fresh instance for every test, so each test starts with empty tables; agents
    ''' are cleared first because their rows name a sub-group code.
    ''' </summary>
    Public Sub New()
        Execute("DELETE FROM CRM_AGENTS; DELETE FROM CRM_SUBGROUPS")
    End Sub

    Private Shared Sub Execute(sql As String, ParamArray values() As Object)
        Using connection As New NpgsqlConnection(Database)
            connection.Open()
            Using command As New NpgsqlCommand(sql, connection)
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
                Next
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' With agents = 0 no agent rows are inserted, so the LEFT JOIN in GetSubGroups still returns
    ''' the group, with AGENTSCOUNT 0.
    ''' </summary>
    Private Shared Sub AddGroup(code As String, name As String, description As String, status As String, agents As Integer)
        Execute("INSERT INTO CRM_SUBGROUPS (SG_CODE, SGC_DESC, SGC_DESCINFO, SGC_STATUS) VALUES (@p0, @p1, @p2, @p3)", code, name, description, status)
        For i As Integer = 1 To agents
            Execute("INSERT INTO CRM_AGENTS (AGENT_NAME, SG_CODE) VALUES (@p0, @p1)", "Agent " & i, code)
        Next
    End Sub

    Private Shared Function NewClient() As HttpClient
        ' The cookie container keeps the session cookie between calls. Turning off auto-redirect
        ' lets tests assert the 302 and its Location instead of the page it points to.
        Return New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False})
    End Function

    Private Shared Async Function SignInAsync(client As HttpClient) As Task(Of HttpResponseMessage)
        ' The sign-in page stores "tester" in the session and answers with a redirect, which is
        ' returned unfollowed.
        Return Await client.PostAsync(BaseUrl & "/Login.aspx?ReturnUrl=%2fCRM%2fCRMGroups.aspx",
                                      New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"UserName", "tester"}}))
    End Function

    Private Shared Async Function OpenSignedInAsync(client As HttpClient) As Task(Of String)
        Await SignInAsync(client)
        ' The HTML returned here also feeds ReloadAsync's hidden-field scrape.
        Return Await client.GetStringAsync(PageUrl)
    End Function

    ''' <summary>Sends the async postback that the browser's script sends when btnloadrpt is clicked; returns the reply's body.</summary>
    Private Shared Async Function ReloadAsync(client As HttpClient, page As String) As Task(Of String)
        Dim fields As New Dictionary(Of String, String)
        ' Copies view state and the other hidden fields. The pattern relies on the attribute order
        ' type, name, id, value, and values are HTML-decoded because the markup encodes them.
        For Each m As Match In Regex.Matches(page, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            fields(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        ' The target button, the ScriptManager's "panel|button" field, __ASYNCPOST and the
        ' X-MicrosoftAjax header together make the server reply with a pipe-delimited delta
        ' instead of a full page.
        fields("__EVENTTARGET") = "ctl00$ContentPlaceHolder1$btnloadrpt"
        fields("ctl00$ScriptManager1") = "ctl00$ContentPlaceHolder1$UpdatePanel1|ctl00$ContentPlaceHolder1$btnloadrpt"
        fields("__ASYNCPOST") = "true"
        Dim request As New HttpRequestMessage(HttpMethod.Post, PageUrl) With {.Content = New FormUrlEncodedContent(fields)}
        request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Return Await (Await client.SendAsync(request)).Content.ReadAsStringAsync()
    End Function

    <Fact>
    Public Async Function SignedInUserOpensTheGroupsList() As Task
        AddGroup("G1", "Sales", "Sales team", "Y", 1)
        Using client = NewClient()
            Await SignInAsync(client)
            Dim response = Await client.GetAsync(PageUrl)
            Dim html = Await response.Content.ReadAsStringAsync()
            Assert.Equal(HttpStatusCode.OK, response.StatusCode)
            Assert.Matches("id=""ctl00_ContentPlaceHolder1_UpdatePanel1"">\s*<div class=""CRMPanel"">\s*<div class=""CRMHeader"">\s*<input type=""image"" name=""ctl00\$ContentPlaceHolder1\$imbtnback""[^>]*>\s*</div>\s*<div id=""ctl00_ContentPlaceHolder1_CRMGroupsDtls""", html)
            ' The name, two spaces, then the agent count in brackets.
            Assert.Contains("Sales  (1)", html)
        End Using
    End Function

    <Fact>
    Public Async Function ListShowsEachGroupByTheRules() As Task
        ' Rows go in out of code order to show the list sorts by code. G2 has a null name, G1's
        ' name holds markup and G3 has an unknown status.
        AddGroup("G2", Nothing, "No name", "N", 0)
        AddGroup("G1", "<b>Sales</b>", "Sales team", "Y", 2)
        AddGroup("G3", "Support", "Help desk", "X", 0)
        Using client = NewClient()
            Dim html = Await OpenSignedInAsync(client)
            ' Captures the row number, name cell, description, status word and data-slno for each
            ' row.
            Dim rows = Regex.Matches(html, "crmtd1 CrmTdBorder'>\s*(\d+)\s*</td>\s*<td[^>]*>\s*<div[^>]*>\s*(.*?)\s*</div>\s*<div class='TrDescription'>\s*(.*?)\s*</div>.*?<div[^>]*>\s*(\w+)\s*</div>.*?data-slno='([^']*)'", RegexOptions.Singleline)
            ' G1's markup arrives HTML-encoded, the null name leaves only "(0)", and only "Y"
            ' reads Active, while "N" and "X" both read Inactive.
            Assert.Equal({"1|&lt;b&gt;Sales&lt;/b&gt;  (2)|Sales team|Active|G1",
                          "2|(0)|No name|Inactive|G2",
                          "3|Support  (0)|Help desk|Inactive|G3"},
                         rows.Select(Function(m) String.Join("|", m.Groups.Values.Skip(1).Select(Function(g) g.Value))).ToArray())
            ' The header row and each group's row are closed, and nothing follows the body.
            Assert.Equal(4, Regex.Matches(html, "</td>\s*</tr>").Count)
            Assert.Matches("</tr>\s*</tbody>\s*</table>", html)
        End Using
    End Function

    <Fact>
    Public Async Function EmptyListSaysNoDataFoundAndWarns() As Task
        Using client = NewClient()
            Dim html = Await OpenSignedInAsync(client)
            Assert.Matches("id=""ctl00_ContentPlaceHolder1_CRMGroupsDtls""[^>]*>No Data Found</div>", html)
            ' The trailing vbCrLf is the line break RunScript adds after each startup script.
            Assert.Contains("ShowError('Warning','No Data Found')" & vbCrLf, html)
        End Using
    End Function

    <Fact>
    Public Async Function NoSessionIsSentToSignInAndComesBack() As Task
        AddGroup("G1", "Sales", "Sales team", "Y", 0)
        Using client = NewClient()
            Dim response = Await client.GetAsync(PageUrl)
            Assert.Equal(HttpStatusCode.Found, response.StatusCode)
            ' HttpUtility.UrlEncode writes the slashes as lowercase %2f, so the expected string
            ' must match that exactly.
            Assert.Equal("/Login.aspx?ReturnUrl=%2fCRM%2fCRMGroups.aspx", response.Headers.Location.OriginalString)
            Assert.Contains("name=""UserName""", Await client.GetStringAsync(BaseUrl & response.Headers.Location.OriginalString))
            Dim signIn = Await SignInAsync(client)
            ' The sign-in page sends the visitor back to the decoded ReturnUrl.
            Assert.Equal("/CRM/CRMGroups.aspx", signIn.Headers.Location.OriginalString)
            Dim page = Await client.GetStringAsync(PageUrl)
            Assert.Contains("Sales  (0)", page)

            ' The gate runs on postbacks too: the same postback from a visitor with no session.
            Using stranger = NewClient()
                ' The stranger's client has no session cookie but posts fields scraped from the
                ' signed-in page.
                Dim reload = Await ReloadAsync(stranger, page)
                ' During an async postback a redirect comes back as a pageRedirect entry in the
                ' delta, not as a 302.
                Assert.Contains("|pageRedirect||/Login.aspx?ReturnUrl=%2fCRM%2fCRMGroups.aspx|", reload)
            End Using
        End Using
    End Function

    <Fact>
    Public Async Function ReloadShowsGroupsAddedSinceTheOpen() As Task
        AddGroup("G1", "Sales", "Sales team", "Y", 0)
        Using client = NewClient()
            Dim page = Await OpenSignedInAsync(client)
            AddGroup("G2", "Support", "Help desk", "Y", 1)
            Dim reload = Await ReloadAsync(client, page)
            ' A delta opens with a length, then "updatePanel" and the panel's id, showing the
            ' panel was rendered again.
            Assert.Matches("^\d+\|updatePanel\|ctl00_ContentPlaceHolder1_UpdatePanel1\|", reload)
            Assert.Contains("Support  (1)", reload)
        End Using
    End Function

    <Fact>
    Public Async Function ReloadFailureIsLoggedAndNotShown() As Task
        Using client = NewClient()
            Dim page = Await OpenSignedInAsync(client)
            ' The log keeps growing across runs, so only lines added after this count are checked.
            Dim logLines = If(File.Exists(LogFile), File.ReadAllLines(LogFile).Length, 0)
            ' Renaming the table makes the query fail. The Finally restores it even if the request
            ' throws, so later tests still find it.
            Execute("ALTER TABLE CRM_SUBGROUPS RENAME TO CRM_SUBGROUPS_OFF")
            Dim reload As String
            Try
                reload = Await ReloadAsync(client, page)
            Finally
                Execute("ALTER TABLE CRM_SUBGROUPS_OFF RENAME TO CRM_SUBGROUPS")
            End Try
            Assert.Matches("^\d+\|updatePanel\|", reload)
            ' The panel still updates with no error entry, so the failure is written to the log
            ' rather than shown to the user.
            Assert.DoesNotContain("|error|", reload)
            Dim added = File.ReadAllLines(LogFile).Skip(logLines).ToArray()
            ' Exactly one new line, naming the handler and the request path.
            Assert.Single(added)
            Assert.Contains("Method : btnloadrpt_Click", added(0))
            Assert.Contains("Exception Path : /CRM/CRMGroups.aspx", added(0))
        End Using
    End Function
End Class
