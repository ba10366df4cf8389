' Sends a JSON text to a URL as a gzip-compressed POST body, signed with an MD5 of the text
' wrapped in a shared key, and returns the reply as text. api_request builds the signature and the
' compressed body and sets the encoding headers. http_post then sends them with a two-second
' timeout and reads the reply, which is decompressed on the way in. Any failure while sending or
' reading gives back an empty string instead of an exception.
Option Strict On

Imports System.IO
Imports System.IO.Compression
Imports System
Imports System.Security
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Public Class JsonApi
    Const MAX_ELAPSED_MILISECOND As Double = 2000

    Public Shared Function http_post(url As String,
                                     data As Byte(),
                                         headers As WebHeaderCollection) As String
        ' Every exception in building, sending or reading ends in the Catch, so callers see only a
        ' string, and an empty one means failure.
        Try
            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(New Uri(url))
            With request
                .Method = "POST"
                ' The timeout is in milliseconds, so the constant gives two seconds for the whole
                ' request.
                .Timeout = CInt(MAX_ELAPSED_MILISECOND)

                ' Headers must be set before GetRequestStream, because they cannot change once the
                ' body is being written. The content type goes after them, as replacing the
                ' collection drops it.
                .Headers = headers
                .ContentType = "text/json"
                ' A reply compressed as the Accept-Encoding header allows is unpacked on reading.
                DirectCast(request, HttpWebRequest).AutomaticDecompression = DecompressionMethods.GZip

                Using dataStream As Stream = .GetRequestStream()
                    dataStream.Write(data, 0, data.Length)
                    ' The body is finished before GetResponse, which sends the request and waits
                    ' for the reply.
                    dataStream.Close()

                    Using response As WebResponse = .GetResponse
                        Using reader As New StreamReader(response.GetResponseStream)
                            Return reader.ReadToEnd
                        End Using
                    End Using
                End Using
            End With

        Catch e As Exception
            Debug.Print(e.Message)
            ' Callers such as SessionLogin.Start test for this empty string to detect failure.
            Return String.Empty
        End Try

    End Function


    Public Shared Function api_request(url As String,
                                       context As String,
                                       security_key As String) As Object
        Dim cleartextstring As String = context
        Debug.Print(cleartextstring)

        ' The signature is the MD5 of key + text + key over the uncompressed UTF-8 bytes. The
        ' server can check it only if it holds the same key.
        Dim request_sign As String =
            MD5Hash.GenerateMD5FromBytes(System.Text.Encoding.UTF8.GetBytes(security_key & cleartextstring & security_key))

        'convert to unicode
        Dim postData() As Byte = System.Text.Encoding.UTF8.GetBytes(cleartextstring)

        Dim compressedData As Byte()
        Using ms As New MemoryStream(postData)
            Using m2 As New MemoryStream
                ' Disposing the GZipStream at End Using flushes the last block and the gzip
                ' trailer into m2. Reading m2 before then would give a truncated stream.
                Using gzs As New GZipStream(m2, CompressionMode.Compress)
                    ms.CopyTo(gzs)
                End Using
                compressedData = m2.ToArray()
            End Using
        End Using

        Dim headers As WebHeaderCollection = New WebHeaderCollection
        headers.Add("Accept-Encoding", "gzip")
        headers.Add("Content-Encoding", "gzip")

        ' The signature travels in the query string, and the compressed body goes as the payload.
        Return http_post(url & "?request-sign=" & request_sign, compressedData, headers)

    End Function

End Class
