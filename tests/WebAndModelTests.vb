Imports System.IO.Compression
Imports System.Net
Imports System.Text

Public Class WebAndModelTests

    ''' <summary>
    ''' One feed text shared by the parsing and download tests; its URL points at the loopback
    ''' address.
    ''' </summary>
    Private Shared ReadOnly UpdateText As String =
        "{""Name"":""Fenvolix Tools"",""Version"":""9.1.0"",""DownloadUrl"":""http://127.0.0.1/setup.exe""," &
        """MD5"":""00"",""Description"":""New"",""Detials"":[""One"",""Two""]}"

    <Fact>
    Public Sub UISettings_KeepsAMissingEditableAsNothing()
        Dim withFormula = Fenvolix.Tools.UISettings.FromJsonString("{""MinimumVersion"":14,""Editable"":true,""Formula"":"">=2"",""EditionType"":1}")
        Assert.Equal(14.0F, withFormula.MinimumVersion)
        Assert.True(withFormula.Editable)
        Assert.Equal(">=2", withFormula.Formula)
        ' EditionType 1 in the JSON must map to Pro.
        Assert.Equal(Fenvolix.Tools.EditionType.Pro, withFormula.EditionType)
        ' With no Editable key the value stays Nothing rather than becoming False.
        Assert.Null(Fenvolix.Tools.UISettings.FromJsonString("{""MinimumVersion"":12}").Editable)
    End Sub

    <Fact>
    Public Sub Update_ReadsTheFeedFromTextAndFromFile()
        Dim path = IO.Path.GetTempFileName()
        File.WriteAllText(path, UpdateText)
        ' Parsing from text and from a file must give identical fields.
        For Each u In {Fenvolix.Tools.Update.FromJsonString(UpdateText), Fenvolix.Tools.Update.FromJsonFile(path)}
            Assert.Equal("9.1.0", u.Version)
            Assert.Equal("http://127.0.0.1/setup.exe", u.DownloadUrl)
            Assert.Equal({"One", "Two"}, u.Detials)
        Next
        File.Delete(path)
    End Sub

    <Fact>
    Public Sub MD5Hash_GivesUpperCaseHexOfBytesAndStreams()
        Dim bytes = Encoding.ASCII.GetBytes("abc")
        ' The well-known MD5 of "abc", written in upper-case hex; the stream overload must match
        ' the byte overload.
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", Fenvolix.Tools.MD5Hash.GenerateMD5FromBytes(bytes))
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", Fenvolix.Tools.MD5Hash.GenerateMD5FromBytes(New MemoryStream(bytes)))
    End Sub

    <Fact>
    Public Sub WebDownloader_SavesABodyAndRefusesAnEmptyOne()
        ' The local server answers by path: update.json gives the feed, /empty a zero-length 200,
        ' and anything else a 404.
        Using server As New LocalListener(Function(r) If(r.Url.AbsolutePath = "/update.json", (200, Encoding.UTF8.GetBytes(UpdateText)), If(r.Url.AbsolutePath = "/empty", (200, New Byte() {}), (404, New Byte() {}))))
            Dim path = IO.Path.GetTempFileName()
            ' Deleting the temp file first means its presence afterwards proves DownloadFile wrote
            ' it.
            File.Delete(path)
            Assert.True(Fenvolix.Tools.WebDownloader.DownloadFile(server.Prefix & "update.json", path))
            Assert.Equal(UpdateText, File.ReadAllText(path))
            File.Delete(path)
            ' An empty 200 body returns False, and the next line checks that no file was left
            ' behind.
            Assert.False(Fenvolix.Tools.WebDownloader.DownloadFile(server.Prefix & "empty", path))
            Assert.False(File.Exists(path))
            ' A 404 is not turned into False; it reaches the caller as a WebException.
            Assert.Throws(Of WebException)(Function() Fenvolix.Tools.WebDownloader.DownloadFile(server.Prefix & "missing", path))
        End Using
    End Sub

    <Fact>
    Public Sub JsonApi_PostsGzipWithTheRequestSignReadsAGzipReplyAndGivesEmptyOnError()
        Dim packed As New MemoryStream()
        ' The GZipStream must be disposed before packed.ToArray so its trailer is written; 11 is
        ' the byte length of {"errno":2}.
        Using gz As New GZipStream(packed, CompressionMode.Compress)
            gz.Write(Encoding.UTF8.GetBytes("{""errno"":2}"), 0, 11)
        End Using
        Using server As New LocalListener(Function(r) If(r.Url.AbsolutePath = "/ok", (200, Encoding.UTF8.GetBytes("{""errno"":0}")), If(r.Url.AbsolutePath = "/gzip", (200, packed.ToArray()), (500, New Byte() {}))))
            Dim body = "{""cmd"":""ZoomIt""}"
            Assert.Equal("{""errno"":0}", Fenvolix.Tools.JsonApi.api_request(server.Prefix & "ok", body, "key"))
            ' Single also proves exactly one request has arrived so far, the one to /ok.
            Dim sent = server.Received.Single()
            ' The sign is the MD5 of key, body and key joined in that order, sent as the
            ' request-sign query parameter.
            Dim sign = Fenvolix.Tools.MD5Hash.GenerateMD5FromBytes(Encoding.UTF8.GetBytes("key" & body & "key"))
            Assert.Equal("/ok?request-sign=" & sign, sent.Url)
            Assert.Equal("gzip", sent.Headers("Content-Encoding"))
            Using gz As New GZipStream(New MemoryStream(sent.Body), CompressionMode.Decompress), reader As New StreamReader(gz)
                Assert.Equal(body, reader.ReadToEnd())
            End Using
            ' A 500 reply yields an empty string rather than an exception.
            Assert.Equal(String.Empty, Fenvolix.Tools.JsonApi.api_request(server.Prefix & "fails", body, "key"))
            ' The server may compress its reply, as the request's Accept-Encoding allows.
            server.ResponseHeaders.Add("Content-Encoding", "gzip")
            ' The added header applies to the replies that follow, so api_request must decompress
            ' this body before returning it.
            Assert.Equal("{""errno"":2}", Fenvolix.Tools.JsonApi.api_request(server.Prefix & "gzip", body, "key"))
        End Using
    End Sub

    <Fact>
    Public Sub Tutorials_RoundTripThroughAJsonFile()
        ' Footage and coupon values check that enum fields survive the round trip as well as
        ' strings.
        Dim list As New Fenvolix.Tools.Tutorials From {
            New Fenvolix.Tools.Tutorial With {.id = 3, .title = "Morph", .cat = Fenvolix.Tools.TutorialType.footage, .cost = Fenvolix.Tools.CostType.coupon, .coupon = "SAVE", .url = "http://127.0.0.1/t"}}
        Dim path = IO.Path.GetTempFileName()
        list.ToJsonFile(path)
        Dim back = Fenvolix.Tools.Tutorials.FromJson(path)
        Assert.Equal("Morph", back.Single().title)
        Assert.Equal(Fenvolix.Tools.TutorialType.footage, back.Single().cat)
        Assert.Equal("SAVE", back.Single().coupon)
        File.Delete(path)
    End Sub
End Class
