' Downloads a URL to a local file with a single GET request and reports whether a file was
' written. Errors from the request or the response are not caught, so they reach the caller.
Imports System.IO
Imports System.Net

Public Class WebDownloader
    Private Const MaxElapsedMilisecond As Double = 3000
    Public Shared Function DownloadFile(webUrl As String, saveToFilePath As String) As Boolean
        Dim success As Boolean = False

        ' An absolute URI is required; a relative string throws here.
        Dim uri = New Uri(webUrl, UriKind.Absolute)
        Dim req = DirectCast(WebRequest.CreateDefault(uri), HttpWebRequest)
        req.Timeout = MaxElapsedMilisecond                 ' Set timeout to 3 seconds
        req.Method = "GET"
        Using resp = DirectCast(req.GetResponse(), HttpWebResponse)
            Using stream = resp.GetResponseStream()
                ' The Long length converts to Boolean. A length of 0 returns False and creates no
                ' file. Any other value writes the file, including -1 when the server sends no
                ' length.
                If (resp.ContentLength) Then
                    Using fileStream = File.Create(saveToFilePath)
                        stream.CopyTo(fileStream)
                    End Using
                    success = True
                Else
                    success = False
                End If
            End Using
        End Using
        Return success
    End Function
End Class
