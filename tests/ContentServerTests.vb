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
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ContentServer.exe")
        Dim onMono = Type.GetType("Mono.Runtime") IsNot Nothing
        Dim start As New ProcessStartInfo(If(onMono, "mono", exe), If(onMono, """" & exe & """ ", "") & port & " key 60") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using server = Process.Start(start)
            Do Until server.StandardOutput.ReadLine().StartsWith("Serving")
            Loop
            Dim root = "http://127.0.0.1:" & port & "/"
            Dim path = IO.Path.GetTempFileName()
            Assert.True(Fenvolix.Tools.WebDownloader.DownloadFile(root & "files/update.json", path))
            Assert.False(String.IsNullOrEmpty(Fenvolix.Tools.Update.FromJsonFile(path).Version))

            Dim login = "{""cmds"":[{""cmd"":""login""}]}"
            Dim answer = Fenvolix.Tools.SessionLoginResult.FromJsonString(Fenvolix.Tools.JsonApi.api_request(root & "api/session.json", login, "key"))
            Assert.InRange(answer.time_diff, -86400, 86400)
            Assert.Equal(String.Empty, Fenvolix.Tools.JsonApi.api_request(root & "api/session.json", login, "wrong"))
            server.StandardInput.Close()
            Assert.Contains("login", server.StandardOutput.ReadToEnd())
        End Using
    End Sub
End Class
