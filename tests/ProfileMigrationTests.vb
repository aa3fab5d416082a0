Imports System.Net
Imports System.Net.Http
Imports System.Net.Sockets

' Serves the built site the README's way, with ProfileFlowHandler at /flow.ashx, on a free port.
Public Class ProfileMigrationTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own random web root and its
    ''' own server.
    ''' </summary>
    Private ReadOnly webRoot As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly site As String
    Private ReadOnly server As Process

    Public Sub New()
        ' Four levels up from the test output folder is the folder holding ASP/src, where the
        ' built site lies.
        Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
        Dim built As String = Path.Combine(root, "ASP", "src")
        Directory.CreateDirectory(Path.Combine(webRoot, "bin"))
        For Each name As String In {"Web.config", "PrecompiledApp.config"}
            File.Copy(Path.Combine(built, name), Path.Combine(webRoot, name))
        Next
        For Each source As String In Directory.GetFiles(Path.Combine(built, "bin")).Concat({GetType(ProfileFlowHandler).Assembly.Location})
            File.Copy(source, Path.Combine(webRoot, "bin", Path.GetFileName(source)))
        Next
        ' Registers ProfileFlowHandler from the test assembly under /flow.ashx, the way the
        ' precompiled site lists its compiled pages, so no .ashx file is needed.
        File.WriteAllText(Path.Combine(webRoot, "bin", "flow.ashx.compiled"), "<preserve resultType=""3"" virtualPath=""/flow.ashx"" assembly=""TheBeerHouse.Tests"" type=""TheBeerHouse.Tests.ProfileFlowHandler"" />")
        ' Port 0 lets the system pick a free port, which is released again for the server to take.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        site = "http://127.0.0.1:" & port & "/flow.ashx"
        ' Runs ASP/serve with the port and the web root; the quotes keep paths with spaces whole.
        server = Process.Start(New ProcessStartInfo("bash", String.Format("""{0}"" {1} ""{2}""", Path.Combine(root, "ASP", "serve"), port, webRoot)) With {.UseShellExecute = False})
        Dim probe As New HttpClient()
        ' Polls for about a minute, every half second, until a response carries X-AspNet-Version;
        ' a refused connection surfaces from Result as AggregateException and is retried.
        For attempt As Integer = 1 To 120
            Try
                If probe.GetAsync(site).Result.Headers.Contains("X-AspNet-Version") Then Exit For
            Catch ex As AggregateException
            End Try
            Threading.Thread.Sleep(500)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The folder is deleted only once the server has exited or 20 seconds have passed.
        Process.Start("kill", "-TERM " & server.Id).WaitForExit()
        server.WaitForExit(20000)
        Directory.Delete(webRoot, True)
    End Sub

    ''' <summary>
    ''' Each CookieContainer acts as one browser, keeping its anonymous and sign-in cookies between
    ''' requests.
    ''' </summary>
    Private Function Visitor(ByVal cookies As CookieContainer) As HttpClient
        Return New HttpClient(New HttpClientHandler() With {.CookieContainer = cookies})
    End Function

    Private Function Fetch(ByVal client As HttpClient, ByVal query As String) As String
        Return client.GetStringAsync(site & query).Result
    End Function

    <Fact>
    Public Sub SigningInMovesTheAnonymousThemeAndCartToTheMember()
        Dim cookies As New CookieContainer()
        Dim client As HttpClient = Visitor(cookies)
        Assert.Equal("ASP.global_asax|Dark|1", Fetch(client, "?theme=Dark&item=Ale"))
        ' Kept before sign-in to show later that the anonymous profile was removed.
        Dim anonymous As Cookie = cookies.GetCookies(New Uri(site))(".ASPXANONYMOUS")
        ' This response only sets the sign-in cookie; the next request, signed in and still
        ' carrying the anonymous cookie, is the one that migrates.
        Fetch(client, "?signin=member1")
        Assert.Equal("ASP.global_asax|Dark|1", Fetch(client, ""))
        ' The migration drops the anonymous cookie.
        Assert.Null(cookies.GetCookies(New Uri(site))(".ASPXANONYMOUS"))
        ' A second request shows the theme and cart now belong to the member and were not carried
        ' by the anonymous cookie.
        Assert.Equal("ASP.global_asax|Dark|1", Fetch(client, ""))
        ' The anonymous profile is gone: its former cookie alone finds no theme and no cart.
        Dim former As New HttpClient()
        former.DefaultRequestHeaders.Add("Cookie", anonymous.ToString())
        Assert.Equal("ASP.global_asax||0", Fetch(former, ""))
    End Sub

    <Fact>
    Public Sub ABlankThemeAndAnEmptyCartLeaveTheMembersOwn()
        Dim member As HttpClient = Visitor(New CookieContainer())
        Fetch(member, "?signin=member2")
        ' member2 first stores a theme and a one-item cart of their own.
        Assert.Equal("ASP.global_asax|Light|1", Fetch(member, "?theme=Light&item=Stout"))
        Dim client As HttpClient = Visitor(New CookieContainer())
        ' A new visitor with no theme and an empty cart signs in as member2 below; the member's
        ' Light theme and single item must survive.
        Assert.Equal("ASP.global_asax||0", Fetch(client, ""))
        Fetch(client, "?signin=member2")
        Assert.Equal("ASP.global_asax|Light|1", Fetch(client, ""))
    End Sub
End Class
