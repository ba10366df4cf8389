Imports System.Collections.Concurrent

''' <summary>
''' The content server stand-in (stubs/ContentServer), started once for these tests with the add-in's appkey; it prints
''' each command whose request-sign it accepted.
''' </summary>
Public Class ContentServerFixture
    Implements IDisposable

    Public ReadOnly Root As String
    Private ReadOnly Output As New BlockingCollection(Of String)
    Private ReadOnly Lines As New List(Of String)
    Private ReadOnly Server As Process

    Public Sub New()
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Root = "http://127.0.0.1:" & port & "/"
        Dim exe = Path.Combine(Path.GetDirectoryName(GetType(ContentServerFixture).Assembly.Location), "ContentServer.exe")
        Dim arguments = port & " " & Fenvolix.Tools.My.MySettings.Default.appkey & " 120"
        Dim start = If(Type.GetType("Mono.Runtime") IsNot Nothing, New ProcessStartInfo("mono", """" & exe & """ " & arguments), New ProcessStartInfo(exe, arguments))
        start.UseShellExecute = False
        start.RedirectStandardInput = True
        start.RedirectStandardOutput = True
        Server = Process.Start(start)
        AddHandler Server.OutputDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then Output.Add(e.Data)
        Server.BeginOutputReadLine()
        WaitFor("Serving")
    End Sub

    ''' <summary>Waits up to ten seconds for a line of the server's output that holds text; lines stay for later waits.</summary>
    Public Function WaitFor(text As String) As String
        Dim line As String = Nothing
        Do
            Dim seen = Lines.FirstOrDefault(Function(l) l.Contains(text))
            If seen IsNot Nothing Then Return seen
            If Not Output.TryTake(line, 10000) Then Throw New TimeoutException("the content server printed no line with " & text)
            Lines.Add(line)
        Loop
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.StandardInput.Close()
        Server.WaitForExit(5000)
    End Sub
End Class

Public Class ContentServerTests
    Implements IClassFixture(Of ContentServerFixture)

    Private ReadOnly Server As ContentServerFixture

    Public Sub New(server As ContentServerFixture)
        Me.Server = server
    End Sub

    <Fact>
    Public Sub Update_FeedLeadsToADownloadWhoseMD5Matches()
        ' The About window's update job: the feed, then its DownloadUrl (resolved against the feed's URL), then the MD5 check.
        Dim path = IO.Path.GetTempFileName()
        Dim feedUrl = Server.Root & "files/update.json"
        Assert.True(Fenvolix.Tools.WebDownloader.DownloadFile(feedUrl, path))
        Dim update = Fenvolix.Tools.Update.FromJsonFile(path)
        Assert.True(Fenvolix.Tools.WebDownloader.DownloadFile(New Uri(New Uri(feedUrl), update.DownloadUrl).ToString(), path))
        Using setup = File.OpenRead(path)
            Assert.Equal(update.MD5, Fenvolix.Tools.MD5Hash.GenerateMD5FromBytes(setup))
        End Using
        File.Delete(path)
    End Sub

    <Fact>
    Public Sub SignIn_IsAnsweredOnlyWhenSignedWithTheAppKey()
        Dim login = "{""cmds"":[{""cmd"":""login""}]}"
        Dim appkey = Fenvolix.Tools.My.MySettings.Default.appkey
        Dim answer = Fenvolix.Tools.SessionLoginResult.FromJsonString(Fenvolix.Tools.JsonApi.api_request(Server.Root & "api/session.json", login, appkey))
        Assert.InRange(answer.time_diff, -86400, 86400)
        Assert.Equal(String.Empty, Fenvolix.Tools.JsonApi.api_request(Server.Root & "api/session.json", login, "wrong"))
    End Sub

    ''' <summary>
    ''' SessionClient.CreateClient reads the screens and kernel32, which Mono lacks, so the client is filled here. Mono keeps
    ''' HKLM in files: MONO_REGISTRY_PATH points it at a temp folder holding the product id that Windows has.
    ''' </summary>
    <Fact>
    Public Sub Statistics_SignsInAndPostsTheFeatureNameWithoutBlocking()
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", IO.Path.Combine(IO.Path.GetTempPath(), "fenvolix-registry"))
            Using key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
                key.SetValue("ProductId", "00000-TEST")
            End Using
        End If
        Dim settings = Fenvolix.Tools.My.MySettings.Default
        settings.AuthUrl = Server.Root & "api/{0}"
        settings.StatisticsUrl = Server.Root & "api/{0}"
        Dim client As New Fenvolix.Tools.SessionClient With {.os_ver = "test", .office_ver = "Office", .client_ver = "1.0", .display = "1x1"}
        Dim watch = Stopwatch.StartNew()
        Fenvolix.Tools.Statistics.Create(client).PostFunctionDataThread("ZoomIt")
        Assert.True(watch.ElapsedMilliseconds < 1000)
        ' The server prints only commands it could gunzip and whose request-sign matched the appkey.
        Assert.Contains("session.json: login", Server.WaitFor("login"))
        Assert.Contains("""tag"":""ZoomIt""", Server.WaitFor("statistics.json"))
    End Sub
End Class
