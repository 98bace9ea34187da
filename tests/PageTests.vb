Imports System.Configuration
Imports System.Data
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain
Imports Npgsql
Imports Xunit

''' <summary>
''' The page as the site serves it (started by test.sh), on the seed of db/schema.sql: group 1 has saved rows,
''' groups 2 and 3 have none and are cleared after each test.
''' </summary>
Public Class PageTests
    Implements IDisposable

    ''' <summary>
    ''' The page under test; it is also the ReturnUrl that the sign-in redirect is expected to carry
    ''' back.
    ''' </summary>
    Private Const PageUrl As String = "/Laundry/UserGroupwiseDashboardSettings.aspx"
    ''' <summary>
    ''' SITE_URL overrides the site address; when the variable is unset, If() falls back to port
    ''' 8080 on the local machine.
    ''' </summary>
    Private Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    ''' <summary>
    ''' The log file's path, reached two folders up from the test binaries; the log assertions read
    ''' whatever the site appends here.
    ''' </summary>
    Private Shared ReadOnly LogFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "src", "App_Data", "ErrorLog.txt")

    ''' <summary>
    ''' xUnit creates and disposes a fresh instance for each test, so groups 2 and 3 are emptied
    ''' after every test, while group 1's seed rows stay.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Execute("DELETE FROM DashboardRights WHERE GroupCode IN (2, 3)")
    End Sub

    <Fact>
    Public Sub NotSignedIn_SendsToSignIn()
        ' Automatic redirects are off, so the 302 itself is checked rather than the sign-in page
        ' it leads to.
        Dim response As HttpResponseMessage = New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}).GetAsync(SiteUrl & PageUrl).Result
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        ' Case is ignored because HttpUtility.UrlEncode writes lowercase hex escapes (%2f) and
        ' WebUtility.UrlEncode writes uppercase ones (%2F).
        Assert.Equal("/SignIn.aspx?ReturnUrl=" & WebUtility.UrlEncode(PageUrl), response.Headers.Location.OriginalString, ignoreCase:=True)
    End Sub

    <Fact>
    Public Sub Open_ListsActiveGroupsAndLdChartsWithDefaults()
        Dim page As New Browser()
        ' The select lists a "--Select--" option first, followed by the active groups by name.
        Assert.Equal({"--Select--", "Administrators", "Housekeeping", "Laundry Supervisors"}, page.GroupNames())
        ' The grid follows DISPLAYORDER rather than code: 103 has order 1 and 102 has order 3, as
        ' the next two rows show.
        Assert.Equal({"103", "101", "102"}, page.Charts())
        Assert.Equal("DO 2D 1 unticked", page.Row(103))
        Assert.Equal("PI 3D 3 unticked", page.Row(102))
        ' While no group is chosen, the grid's container is hidden.
        Assert.False(page.Shown("divDash"))
    End Sub

    <Fact>
    Public Sub ChooseGroup_ShowsSavedRows_AndSelectWarns()
        Dim page As New Browser()
        ' Fields sends the whole current form with only cmbUsers changed, and Post names cmbUsers
        ' as the event target, as a change of the select would.
        page.Post("cmbUsers", page.Fields("cmbUsers", "1"))
        Assert.True(page.Shown("divDash") AndAlso page.Shown("btnReset"))
        ' Charts with a saved row show its values, ticked; 101 has no row for group 1, so it shows
        ' the master's defaults, unticked.
        Assert.Equal("CO 2D 5 ticked", page.Row(102))
        Assert.Equal("PI 3D 6 ticked", page.Row(103))
        Assert.Equal("CO 2D 2 unticked", page.Row(101))

        ' Value "0" is the --Select-- option, which the page rejects with a warning and then hides
        ' the grid.
        page.Post("cmbUsers", page.Fields("cmbUsers", "0"))
        Assert.Contains("ShowError('Warning','Please Select a Valid User Group')", page.Html)
        Assert.False(page.Shown("divDash") OrElse page.Shown("btnReset"))
    End Sub

    <Fact>
    Public Sub Save_AddsThenReplaces_AndNeedsAGroup()
        Dim page As New Browser()
        ' The save is posted before any group is chosen.
        page.Post("btnSave", page.Fields())
        Assert.Contains("ShowError('Warning','Select a User Group')", page.Html)

        page.Post("cmbUsers", page.Fields("cmbUsers", "2"))
        ' 101 is ticked with its defaults (CO 2D 2); 103 is ticked with type PI and order 7,
        ' keeping its default dimension 2D.
        page.Post("btnSave", page.Fields(page.Key(101, "chkActive"), "on", page.Key(103, "chkActive"), "on", page.Key(103, "txtOrder"), "7", page.Key(103, "cmbType"), "PI"))
        Assert.Contains("ShowError('Info','Data Saved Successfully')", page.Html)
        ' Rows sorts by DB_CODE, so the result is "101 …;103 …" whatever order the grid had.
        Assert.Equal("101 CO 2D 2;103 PI 2D 7", Rows(2, "LD"))
        Assert.Equal("PI 2D 7 ticked", page.Row(103))

        ' A value of Nothing removes 103's checkbox, as unticking it does. The second save then
        ' leaves only 101, so it replaced the group's rows rather than adding to them.
        page.Post("btnSave", page.Fields(page.Key(103, "chkActive"), Nothing))
        Assert.Contains("ShowError('Info','Data Saved Successfully')", page.Html)
        Assert.Equal("101 CO 2D 2", Rows(2, "LD"))
    End Sub

    <Fact>
    Public Sub Reset_ShowsDefaultsAndTheNextSaveReplaces()
        ' Group 3 gets a row with non-default values, so the effect of Reset can be seen.
        Execute("INSERT INTO DashboardRights VALUES (3, 'LD', 102, 'DO', '2D', 9)")
        Dim page As New Browser()
        page.Post("cmbUsers", page.Fields("cmbUsers", "3"))
        Assert.Equal("DO 2D 9 ticked", page.Row(102))

        ' After Reset the grid shows the master's defaults even though group 3 still has a saved
        ' row. The following save still replaces that row, so 102 is gone.
        page.Post("btnReset", page.Fields())
        Assert.Equal("PI 3D 3 unticked", page.Row(102))
        page.Post("btnSave", page.Fields(page.Key(101, "chkActive"), "on"))
        Assert.Contains("ShowError('Info','Data Saved Successfully')", page.Html)
        Assert.Equal("101 CO 2D 2", Rows(3, "LD"))
    End Sub

    <Fact>
    Public Sub SaveDashboardRights_EditReplacesOnlyThatGroupsModule_AddOverRowsFailsAndIsLogged()
        ' The LB row checks that an Edit in LD leaves the group's other modules alone.
        Execute("INSERT INTO DashboardRights VALUES (3, 'LD', 102, 'DO', '2D', 9), (3, 'LB', 201, 'CO', '2D', 1)")
        Dim list As New List(Of DasboardRightsDto) From {New DasboardRightsDto With {.GrpKey = "3", .DSlno = 101, .DispOrder = 4, .GrpType = "PI", .GrpDimension = "3D"}}
        Assert.True(New LabResultBLL().SaveDashboardRights(list, "Edit", "LD", "3"))
        Assert.Equal("101 PI 3D 4", Rows(3, "LD"))
        Assert.Equal("201 CO 2D 1", Rows(3, "LB"))
        ' Group 1's seed is untouched by an Edit of group 3.
        Assert.Equal("102 CO 2D 5;103 PI 3D 6", Rows(1, "LD"))

        Dim page As New Browser()
        ' Group 2 is loaded while it has no rows. The insert behind the page's back then turns the
        ' page's next save into an insert that clashes with the existing row.
        page.Post("cmbUsers", page.Fields("cmbUsers", "2"))
        Execute("INSERT INTO DashboardRights VALUES (2, 'LD', 101, 'CO', '2D', 2)")
        ' The log length is taken before posting, so NewLog returns only what this save appended.
        Dim logged As Long = LogLength()
        page.Post("btnSave", page.Fields(page.Key(101, "chkActive"), "on"))
        Assert.Contains("ShowError('Error','Unable To Save')", page.Html)
        Assert.Contains("Mode : Add", NewLog(logged))
        ' The failed save was rolled back, leaving just the row inserted directly.
        Assert.Equal("101 CO 2D 2", Rows(2, "LD"))
    End Sub

    <Fact>
    Public Sub Criteria_SelectsOnlyMatchingRows_WithValuesAsParameters()
        Dim criteria As New Criteria()
        ' One condition gives " WHERE Active = @p0", with "N" sent as parameter p0.
        criteria.Add("Active", "=", "N", "")
        Assert.Equal({"4"}, Codes(New UserGroupBLL().RetrieveAsDt(criteria)))
        ' The second condition is joined with OR: "Active = @p0 OR GroupCode = @p1", which matches
        ' groups 4 and 2.
        criteria.Add("GroupCode", "=", 2, "OR")
        Assert.Equal({"2", "4"}, Codes(New UserGroupBLL().RetrieveAsDt(criteria)))

        Dim injected As New Criteria()
        ' The quotes travel inside a parameter value and are compared as literal text, so no group
        ' matches.
        injected.Add("Active", "=", "Y' OR 'a' = 'a", "")
        Assert.Empty(Codes(New UserGroupBLL().RetrieveAsDt(injected)))
    End Sub

    <Fact>
    Public Sub GetDashboardSettings_GivesOnlyTheModule_InDisplayOrder()
        Dim bll As New LabResultBLL()
        ' Group 1 has only LD rows here, ordered by their DISPLAYORDER values 5 and 6.
        Assert.Equal({"102", "103"}, bll.GetDashboardSettings("1", "LD").AsEnumerable().Select(Function(r) r("DB_CODE").ToString()))
        ' A group with no saved rows yields an empty table, not Nothing.
        Assert.Equal(0, bll.GetDashboardSettings("2", "LD").Rows.Count)
    End Sub

    <Fact>
    Public Sub Save_OrderNotANumber_IsLoggedShownAndSavesNothing()
        Dim page As New Browser()
        page.Post("cmbUsers", page.Fields("cmbUsers", "2"))
        Dim logged As Long = LogLength()
        ' A non-numeric order makes the page's save fail; the error is logged under the click
        ' handler, and nothing is stored for group 2.
        page.Post("btnSave", page.Fields(page.Key(101, "chkActive"), "on", page.Key(101, "txtOrder"), "x"))
        Assert.Contains("ShowError('Error','Unable To Save')", page.Html)
        Assert.Contains("Method : btnSave_ServerClick", NewLog(logged))
        Assert.Equal("", Rows(2, "LD"))
    End Sub

    Private Shared Function Codes(ByVal dt As DataTable) As IEnumerable(Of String)
        ' The codes are sorted as text, so the assertions do not depend on the database's row
        ' order; note that "10" would sort before "2".
        Return dt.AsEnumerable().Select(Function(r) r("GroupCode").ToString()).OrderBy(Function(c) c)
    End Function

    Private Shared Function LogLength() As Long
        ' When the file does not exist yet the length is 0, so NewLog later reads the file from
        ' its start.
        Return If(File.Exists(LogFile), New FileInfo(LogFile).Length, 0)
    End Function

    Private Shared Function NewLog(ByVal from As Long) As String
        ' Substring from the earlier length returns just the text added since then.
        Return File.ReadAllText(LogFile).Substring(CInt(from))
    End Function

    ''' <summary>
    ''' Opens a separate connection with the same "CAS" string the site uses; callers dispose it.
    ''' </summary>
    Private Shared Function Connect() As NpgsqlConnection
        Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
        con.Open()
        Return con
    End Function

    Private Shared Sub Execute(ByVal sql As String)
        ' The Using disposes both the command and the connection, even when the statement fails.
        Using con As NpgsqlConnection = Connect(), cmd As New NpgsqlCommand(sql, con)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The group's saved rows of the module, "code type view order" each, by code.</summary>
    Private Shared Function Rows(ByVal group As Integer, ByVal CModule As String) As String
        ' Each row comes back as one "code type view order" string. ORDER BY DB_CODE fixes the
        ' sequence that the assertions compare.
        Using con As NpgsqlConnection = Connect(), cmd As New NpgsqlCommand("SELECT DB_CODE || ' ' || GRAPHTYPE || ' ' || GRAPHDIMENSION || ' ' || DISPLAYORDER FROM DashboardRights WHERE GroupCode = @group AND Module = @module ORDER BY DB_CODE", con)
            cmd.Parameters.AddWithValue("group", group)
            cmd.Parameters.AddWithValue("module", CModule)
            Dim found As New List(Of String)
            Using reader As NpgsqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    found.Add(reader.GetString(0))
                End While
            End Using
            ' Gives "" when the group has no rows in the module, which the failed-save test
            ' expects.
            Return String.Join(";", found)
        End Using
    End Function

    ''' <summary>
    ''' A browser signed in through the stand-in, that posts the page's form back as a browser does (full postbacks).
    ''' </summary>
    Private Class Browser
        ''' <summary>
        ''' The cookie container keeps the session cookie from sign-in, so every later request is
        ''' signed in.
        ''' </summary>
        Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
        ''' <summary>
        ''' Holds the latest response's markup; Fields, Row, Charts, GroupNames and Shown all read
        ''' from it.
        ''' </summary>
        Public Html As String

        Public Sub New()
            ' HttpClient follows the sign-in's redirect, so Html starts out as the page itself.
            Html = _client.GetStringAsync(SiteUrl & "/SignIn.aspx?UserName=tester&ReturnUrl=" & WebUtility.UrlEncode(PageUrl)).Result
        End Sub

        ''' <summary>The form's fields as a browser sends them, with the given name and value pairs changed (Nothing removes one).</summary>
        Public Function Fields(ByVal ParamArray changes() As String) As Dictionary(Of String, String)
            Dim form As New Dictionary(Of String, String)
            ' Buttons are skipped and a checkbox is sent as "on" only when it has checked=, as a
            ' browser does. Any other input sends its value, or "" when it has none.
            For Each input As Match In Regex.Matches(Html, "<input[^>]*>")
                Dim type As String = Attribute(input.Value, "type")
                If type = "button" OrElse (type = "checkbox" AndAlso Not input.Value.Contains("checked=")) Then Continue For
                form(Attribute(input.Value, "name")) = If(type = "checkbox", "on", If(Attribute(input.Value, "value"), ""))
            Next
            ' For each select, the option marked selected= is sent, or the first option when none
            ' is marked, which matches browser behaviour.
            For Each selectList As Match In Regex.Matches(Html, "<select name=""([^""]+)""(.*?)</select>", RegexOptions.Singleline)
                Dim options As MatchCollection = Regex.Matches(selectList.Groups(2).Value, "<option[^>]*>")
                Dim chosen As Match = If(options.Cast(Of Match)().FirstOrDefault(Function(o) o.Value.Contains("selected=")), options(0))
                form(WebUtility.HtmlDecode(selectList.Groups(1).Value)) = Attribute(chosen.Value, "value")
            Next
            ' Changes come in name/value pairs, so an odd count runs past the array's end.
            For i As Integer = 0 To changes.Length - 1 Step 2
                If changes(i + 1) Is Nothing Then form.Remove(changes(i)) Else form(changes(i)) = changes(i + 1)
            Next
            Return form
        End Function

        Public Sub Post(ByVal target As String, ByVal form As Dictionary(Of String, String))
            ' ASP.NET raises the postback event of the control named in __EVENTTARGET, so this
            ' imitates that control's click or change.
            form("__EVENTTARGET") = target
            Dim response As HttpResponseMessage = _client.PostAsync(SiteUrl & PageUrl, New FormUrlEncodedContent(form)).Result
            Html = response.Content.ReadAsStringAsync().Result
        End Sub

        ''' <summary>The form field of a control in the grid row of the chart with that code.</summary>
        Public Function Key(ByVal code As Integer, ByVal control As String) As String
            ' A grid row's controls share a name prefix, so the hidden field holding the chart's
            ' code identifies the row. Swapping its suffix, for example $hiddbslno to $txtOrder,
            ' gives the sibling field. First throws when no row has that code.
            Dim hidden As String = Fields().First(Function(f) f.Key.EndsWith("$hiddbslno") AndAlso f.Value = code.ToString()).Key
            Return hidden.Replace("hiddbslno", control)
        End Function

        ''' <summary>"type view order ticked|unticked" of the chart's grid row.</summary>
        Public Function Row(ByVal code As Integer) As String
            Dim form As Dictionary(Of String, String) = Fields()
            ' The checkbox's key is present only when it is ticked, because Fields leaves
            ' unchecked boxes out.
            Return form(Key(code, "cmbType")) & " " & form(Key(code, "cmbDimension")) & " " & form(Key(code, "txtOrder")) & If(form.ContainsKey(Key(code, "chkActive")), " ticked", " unticked")
        End Function

        Public Function Charts() As IEnumerable(Of String)
            ' Codes come back in the order their hidden fields appear in the markup, which is the
            ' grid's row order.
            Return Regex.Matches(Html, "hiddbslno[^>]*value=""(\d+)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value)
        End Function

        Public Function GroupNames() As IEnumerable(Of String)
            ' Singleline lets .*? span line breaks, and being lazy it stops at the first </select>
            ' after cmbUsers.
            Dim groups As String = Regex.Match(Html, "<select name=""cmbUsers"".*?</select>", RegexOptions.Singleline).Value
            Return Regex.Matches(groups, "<option[^>]*>([^<]*)<").Cast(Of Match)().Select(Function(m) m.Groups(1).Value)
        End Function

        Public Function Shown(ByVal id As String) As Boolean
            ' Only the first tag with that id is examined. It counts as hidden when its style
            ' contains display:none, with any spacing around the colon.
            Dim tag As String = Regex.Match(Html, "<[^>]*id=""" & id & """[^>]*>").Value
            Return Not Regex.IsMatch(Attribute(tag, "style"), "display\s*:\s*none")
        End Function

        Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
            ' The leading \s requires a whole attribute name, so "value" does not match inside a
            ' longer name. The found value is HTML-decoded, as a browser would read it.
            Dim found As Match = Regex.Match(tag, "\s" & name & "=""([^""]*)""")
            Return If(found.Success, WebUtility.HtmlDecode(found.Groups(1).Value), Nothing)
        End Function
    End Class
End Class
