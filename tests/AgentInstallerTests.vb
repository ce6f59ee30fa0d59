Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' What the Agent Installer does, through the site that run.sh starts, with sites 1 (key-one) and 2.
''' </summary>
Public Class AgentInstallerTests

    Private Const Site As String = "http://127.0.0.1:8080"

    ''' <summary>
    ''' The cookie container keeps the session cookie between requests, so values put in the session
    ''' by default.aspx reach the installer page; xUnit builds a new instance for each test, so each
    ''' test starts without a session.
    ''' </summary>
    Private ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})

    ''' <summary>
    ''' Opens the start page first so the session holds SiteID and FIPSMode, then requests the
    ''' installer in that same session.
    ''' </summary>
    Private Async Function OpenInstaller(startQuery As String) As Task(Of HttpResponseMessage)
        Await Client.GetStringAsync(Site & "/default.aspx" & startQuery)
        Return Await Client.GetAsync(Site & "/agentinstaller.aspx")
    End Function

    <Fact>
    Public Async Function ShowsTheInstallCommandForTheSite() As Task
        Dim page = Await (Await OpenInstaller("?SiteID=1")).Content.ReadAsStringAsync()
        ' The trailing "<" checks that FIPSMode=False ends the command text, right before the next
        ' tag.
        Assert.Contains(".exe /s SiteID=1 InTransitKey=key-one URL=" & Site & " FIPSMode=False<", page)
    End Function

    <Fact>
    Public Async Function ChangingTheFipsChoiceBuildsTheCommandAgain() As Task
        Dim page = Await (Await OpenInstaller("?SiteID=1")).Content.ReadAsStringAsync()
        ' Posts back as if the control whose unique ID is FIPMode$1 raised the event, with "True"
        ' as the chosen FIPMode value.
        Dim form As New Dictionary(Of String, String) From {{"__EVENTTARGET", "FIPMode$1"}, {"__EVENTARGUMENT", ""}, {"FIPMode", "True"}}
        ' Copies the page's view state and event validation values into the post, which ASP.NET
        ' needs to accept the postback.
        For Each field As Match In Regex.Matches(page, "name=""(__VIEWSTATE|__EVENTVALIDATION)"" id=""\w+"" value=""([^""]*)""")
            form(field.Groups(1).Value) = field.Groups(2).Value
        Next
        Dim response = Await Client.PostAsync(Site & "/agentinstaller.aspx", New FormUrlEncodedContent(form))
        Assert.Contains(" FIPSMode=True<", Await response.Content.ReadAsStringAsync())
    End Function

    <Theory>
    <InlineData("?SiteID=999")>
    <InlineData("")>
    Public Async Function AnUnknownOrMissingSiteEndsOnRecordNotFound(startQuery As String) As Task
        Dim response = Await OpenInstaller(startQuery)
        ' HttpClient follows redirects, so the final request URI shows the page the site ended on.
        Assert.Equal("/error/recordnotfound.aspx", response.RequestMessage.RequestUri.AbsolutePath)
        Assert.Contains("Page = /agentinstaller.aspx, Method = PopulateFields", Await response.Content.ReadAsStringAsync())
    End Function

    <Fact>
    Public Async Function ANewSessionIsSentToTheStartPage() As Task
        ' This client never opened the start page, so its session is new and QuerySessionStatus
        ' redirects it.
        Dim response = Await Client.GetAsync(Site & "/agentinstaller.aspx")
        Assert.Equal("/default.aspx", response.RequestMessage.RequestUri.AbsolutePath)
    End Function

    <Fact>
    Public Async Function DownloadAgentIsReceivedAsADownload() As Task
        Dim response = Await Client.GetAsync(Site & "/download.asp")
        response.EnsureSuccessStatusCode()
        Assert.Equal("attachment", response.Content.Headers.ContentDisposition.DispositionType)
    End Function

End Class
