Imports System.Text

''' <summary>
''' The content server stand-in (stubs/ContentServer) as the add-in's own web calls meet it.
''' </summary>
Public Class ContentServerTests

    <Fact>
    Public Sub ContentServer_ServesTheFeedAndAnswersOnlySignedPosts()
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim exe = Path.Combine(Path.GetDirectoryName(GetType(ContentServerTests).Assembly.Location), "ContentServer.exe")
        Dim onMono = Type.GetType("Mono.Runtime") IsNot Nothing
        Dim start As New ProcessStartInfo(If(onMono, "mono", exe), If(onMono, """" & exe & """ ", "") & port & " key 60") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using server = Process.Start(start)
            Do Until server.StandardOutput.ReadLine().StartsWith("Serving")
            Loop
            Dim root = "http://127.0.0.1:" & port & "/"
            Dim path = IO.Path.GetTempFileName()
            ' The About window's update job: the feed, then its DownloadUrl (resolved against the feed's URL), then the MD5 check.
            Dim feedUrl = root & "files/update.json"
            Assert.True(Fenvolix.Tools.WebDownloader.DownloadFile(feedUrl, path))
            Dim update = Fenvolix.Tools.Update.FromJsonFile(path)
            Assert.True(Fenvolix.Tools.WebDownloader.DownloadFile(New Uri(New Uri(feedUrl), update.DownloadUrl).ToString(), path))
            Using setup = File.OpenRead(path)
                Assert.Equal(update.MD5, Fenvolix.Tools.MD5Hash.GenerateMD5FromBytes(setup))
            End Using

            Dim login = "{""cmds"":[{""cmd"":""login""}]}"
            Dim answer = Fenvolix.Tools.SessionLoginResult.FromJsonString(Fenvolix.Tools.JsonApi.api_request(root & "api/session.json", login, "key"))
            Assert.InRange(answer.time_diff, -86400, 86400)
            Assert.Equal(String.Empty, Fenvolix.Tools.JsonApi.api_request(root & "api/session.json", login, "wrong"))
            server.StandardInput.Close()
            Assert.Contains("login", server.StandardOutput.ReadToEnd())
        End Using
    End Sub
End Class
