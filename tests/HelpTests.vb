Imports System.Net

Public Class HelpTests

    ''' <summary>
    ''' The About window's update job over the content server's own files: ThisAddIn.CheckUpdate's feed download and parse,
    ''' then DownloadUpdate's fetch of DownloadUrl (resolved against the feed's URL) and CheckMD5's comparison.
    ''' </summary>
    <Fact>
    Public Sub Update_FeedLeadsToADownloadWhoseMD5Matches()
        Dim files = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "ContentServer", "files")
        Using server As New LocalListener(Function(r)
                                              Dim served = Path.Combine(files, r.Url.AbsolutePath.Substring("/files/".Length))
                                              Return If(File.Exists(served), (200, File.ReadAllBytes(served)), (404, New Byte() {}))
                                          End Function)
            Dim feedUrl = String.Format(server.Prefix & "files/{0}", "update.json")
            Dim feed = Path.GetTempFileName()
            Dim setup = Path.GetTempFileName()
            Assert.True(Fenvolix.Tools.WebDownloader.DownloadFile(feedUrl, feed))
            Dim u = Fenvolix.Tools.Update.FromJsonFile(feed)
            Using client As New WebClient
                client.DownloadFile(New Uri(New Uri(feedUrl), u.DownloadUrl), setup)
            End Using
            Using fs = File.OpenRead(setup)
                Assert.Equal(u.MD5, Fenvolix.Tools.MD5Hash.GenerateMD5FromBytes(fs))
            End Using
            File.Delete(feed)
            File.Delete(setup)
        End Using
    End Sub

End Class
