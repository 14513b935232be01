' Talks HTTP to the site that ./test starts (its URL in SITE_URL). Each postback carries the view
' state and event validation fields of the page it came from, as a browser does.
Public Class UpgradeNotificationTests

    ''' <summary>
    ''' When SITE_URL is unset, the tests fall back to a fixed local address.
    ''' </summary>
    Private Shared ReadOnly Site As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    Private Shared ReadOnly PageUrl As String = Site & "/upgrades/upgradenotification.aspx"
    ''' <summary>
    ''' Redirects are not followed, so the response to Start comes back as the 302 itself, with its
    ''' Location header readable.
    ''' </summary>
    Private Shared ReadOnly Client As New HttpClient(New HttpClientHandler() With {.AllowAutoRedirect = False})
    ''' <summary>
    ''' Kept in the page's own order, because Notices filters this array and the tests compare whole
    ''' sequences.
    ''' </summary>
    Private Shared ReadOnly AllBuilds As String() = {"Build7000", "Build7223", "Build7243", "Build7393", "Build7580", "Build7721", "Build8000"}

    Private Shared Function GetPage(Optional query As String = "") As String
        Return Client.GetStringAsync(PageUrl & query).Result
    End Function

    ' Posts the form of page back with __EVENTTARGET set to target; ticked says whether the box is sent.
    Private Shared Function PostBack(page As String, target As String, ticked As Boolean, Optional ajax As Boolean = False) As HttpResponseMessage
        Dim fields As New Dictionary(Of String, String)
        ' The pattern only matches hidden inputs written with attributes in the order type, name,
        ' id, value. Values are HTML-decoded because the page encodes them, and the server expects
        ' the raw view state back.
        For Each hidden As Match In Regex.Matches(page, "<input type=""hidden"" name=""(\w+)"" id=""\w+"" value=""([^""]*)""")
            fields(hidden.Groups(1).Value) = WebUtility.HtmlDecode(hidden.Groups(2).Value)
        Next
        fields("__EVENTTARGET") = target
        ' An unticked box is left out of the form entirely, as a browser does, so the server reads
        ' the omission as unchecked.
        If ticked Then fields("IAgreeCheckbox") = "on"
        If ajax Then
            ' The script manager's field holds "manager|source" to name the control that raised
            ' the async postback. Together with __ASYNCPOST and the X-MicrosoftAjax header, it
            ' makes the server answer with a delta instead of a full page.
            fields("RadScriptManager1") = "RadScriptManager1|" & target
            fields("__ASYNCPOST") = "true"
        End If
        Dim request As New HttpRequestMessage(HttpMethod.Post, PageUrl) With {.Content = New FormUrlEncodedContent(fields)}
        If ajax Then request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Return Client.SendAsync(request).Result
    End Function

    Private Shared Function Body(response As HttpResponseMessage) As String
        ' A redirect or error fails here, before the body is read.
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Return response.Content.ReadAsStringAsync().Result
    End Function

    Private Shared Function Notices(page As String) As String()
        ' Only notices that were rendered appear, because hidden ones emit no div. For example, a
        ' page holding the Build7721 and Build8000 divs gives {"Build7721", "Build8000"}.
        Return AllBuilds.Where(Function(build) page.Contains("<div id=""" & build & """>")).ToArray()
    End Function

    Private Shared Function StartEnabled(page As String) As Boolean
        ' The test treats the __doPostBack call, with its encoded quotes, as the sign of an
        ' enabled Start link.
        Return page.Contains("__doPostBack(&#39;StartButton&#39;")
    End Function

    <Fact>
    Public Sub PageRendersWhole()
        Dim page = GetPage()
        Assert.Contains("it's important you read the following information", page)
        Dim layout = page.IndexOf("<div class=""logo"">")
        Dim logo = page.IndexOf("<img src=""/images/logos/")
        Dim notices = page.IndexOf("<div class=""notices"">")
        Assert.True(layout > page.IndexOf("<form") AndAlso logo > layout AndAlso notices > logo AndAlso page.IndexOf("importantchanges.png") > notices)
        Assert.Equal(Regex.Matches(page, "<div[\s>]").Count, Regex.Matches(page, "</div>").Count)
        Assert.Contains("<input id=""IAgreeCheckbox"" type=""checkbox""", page)
        Assert.Contains(">Print</a>", page)
        Assert.Contains("<a id=""StartButton""", page)
    End Sub

    <Fact>
    Public Sub NoticesShownForBuildsAfterPreviousBuild()
        ' Page_Load shows builds above 7393, which leaves 7580, 7721 and 8000. Without the query,
        ' TryParse leaves previousBuild at 0, so every notice shows.
        Assert.Equal({"Build7580", "Build7721", "Build8000"}, Notices(GetPage("?PreviousBuild=7393")))
        Assert.Equal(AllBuilds, Notices(GetPage()))
    End Sub

    <Fact>
    Public Sub TickingIHaveReadEnablesStartAndUntickingDisablesIt()
        Dim page = GetPage()
        Assert.False(StartEnabled(page))
        Dim ticked = Body(PostBack(page, "IAgreeCheckbox", True))
        Assert.True(StartEnabled(ticked))
        Assert.False(StartEnabled(Body(PostBack(ticked, "IAgreeCheckbox", False))))
    End Sub

    <Fact>
    Public Sub AjaxPostbackUpdatesOnlyTheCheckboxAndStart()
        Dim delta = Body(PostBack(GetPage(), "IAgreeCheckbox", True, ajax:=True))
        ' Each panel is named after its control plus "Panel", and only panels triggered by the
        ' checkbox are refreshed.
        Assert.Equal({"IAgreeCheckboxPanel", "StartButtonPanel"}, Regex.Matches(delta, "\|updatePanel\|(\w+)\|").Select(Function(m) m.Groups(1).Value))
        Assert.True(StartEnabled(delta))
        Assert.DoesNotContain("Build7000", delta)
    End Sub

    <Fact>
    Public Sub StartLeavesForTheStartPageOnlyOnceTicked()
        Dim page = GetPage()
        Dim ticked = Body(PostBack(page, "IAgreeCheckbox", True))
        Dim start = PostBack(ticked, "StartButton", True)
        Assert.Equal(HttpStatusCode.Found, start.StatusCode)
        Assert.Equal("/", start.Headers.Location.OriginalString)
        ' This posts from the original page, where Start was never enabled.
        Assert.NotEqual(HttpStatusCode.Found, PostBack(page, "StartButton", False).StatusCode)
    End Sub

    <Fact>
    Public Sub PrintRunsPrintWindowAndKeepsTheNotices()
        Assert.Contains("function Print_Window()", Client.GetStringAsync(Site & "/App_JScript/cs_library-8000.min.js").Result)
        Dim page = GetPage("?PreviousBuild=7721")
        Assert.Contains("onclick=""Print_Window();""", page)
        ' Page_Load returns early on postbacks, so view state keeps only Build8000, the one build
        ' above 7721.
        Assert.Equal({"Build8000"}, Notices(Body(PostBack(page, "PrintButton", False))))
    End Sub

End Class
