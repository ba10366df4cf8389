' Stand-in for the add-in's content server (ServerUrl), sign-in server (AuthUrl) and statistics server (StatisticsUrl), on 127.0.0.1.
' The sign-in is a plain stand-in: no sign-in service is rebuilt; a signed session.json post gets the server time and nothing more.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Module Program
    Private AppKey As String
    Private ReadOnly FilesFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "files")
    Private Const FilesPath As String = "/files/"

    ''' <summary>ContentServer PORT APPKEY [SECONDS]: serves until Enter, the end of stdin, or SECONDS have passed.</summary>
    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: ContentServer PORT APPKEY [SECONDS]")
            Return 2
        End If
        AppKey = args(1)
        Dim root As String = "http://127.0.0.1:" & CInt(args(0)) & "/"
        Dim listener As New HttpListener
        listener.Prefixes.Add(root)
        listener.Start()
        Console.WriteLine("ServerUrl     = " & root & "files/{0}")
        Console.WriteLine("AuthUrl       = " & root & "api/{0}")
        Console.WriteLine("StatisticsUrl = " & root & "api/{0}")
        Console.WriteLine("appkey        = " & AppKey)
        Console.WriteLine("Serving; Enter or the end of stdin stops it.")

        Dim serving As New Thread(Sub() Serve(listener)) With {.IsBackground = True}
        serving.Start()
        Dim enter As Task(Of String) = Task.Run(Function() Console.In.ReadLine())
        enter.Wait(If(args.Length > 2, CInt(args(2)) * 1000, Timeout.Infinite))
        listener.Close()
        Console.WriteLine("Stopped.")
        Return 0
    End Function

    Private Sub Serve(listener As HttpListener)
        While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Return ' the listener was closed
            End Try
            Try
                If context.Request.HttpMethod = "POST" Then
                    Post(context)
                Else
                    [Get](context)
                End If
            Catch ex As Exception
                Console.WriteLine(context.Request.HttpMethod & " " & context.Request.Url.AbsolutePath & ": " & ex.Message)
                Reply(context, 400, "{""errno"":2,""error"":" & JsonConvert.ToString(ex.Message) & "}")
            End Try
        End While
    End Sub

    ''' <summary>GET /files/NAME answers the file NAME of the files folder beside this program.</summary>
    Private Sub [Get](context As HttpListenerContext)
        Dim urlPath As String = context.Request.Url.AbsolutePath
        Dim filePath As String = Nothing
        If urlPath.StartsWith(FilesPath) Then filePath = Path.Combine(FilesFolder, Uri.UnescapeDataString(urlPath.Substring(FilesPath.Length)))
        If filePath IsNot Nothing AndAlso File.Exists(filePath) Then
            Console.WriteLine("GET " & urlPath)
            Reply(context, 200, File.ReadAllBytes(filePath), If(Path.GetExtension(filePath) = ".jpg", "image/jpeg", "application/json"))
        Else
            Console.WriteLine("GET " & urlPath & ": not found")
            Reply(context, 404, "{""errno"":404}")
        End If
    End Sub

    ''' <summary>
    ''' POST, as JsonApi.api_request sends it: a gzip body of UTF-8 JSON, signed by ?request-sign= with the upper-case hex MD5
    ''' of appkey + JSON + appkey. A wrong sign gets 403, which JsonApi turns into an empty answer.
    ''' </summary>
    Private Sub Post(context As HttpListenerContext)
        Dim urlPath As String = context.Request.Url.AbsolutePath
        Dim body As String
        Using gunzip As New GZipStream(context.Request.InputStream, CompressionMode.Decompress),
              reader As New StreamReader(gunzip, Encoding.UTF8)
            body = reader.ReadToEnd()
        End Using

        If context.Request.QueryString("request-sign") <> Md5Hex(AppKey & body & AppKey) Then
            Console.WriteLine("POST " & urlPath & ": wrong request-sign")
            Reply(context, 403, "{""errno"":1,""error"":""wrong request-sign""}")
            Return
        End If

        Dim cmds As JArray = TryCast(TryCast(JToken.Parse(body), JObject)?("cmds"), JArray)
        If cmds Is Nothing Then
            Console.WriteLine("POST " & urlPath & ": no cmds in " & body)
        Else
            For Each item As JToken In cmds
                Console.WriteLine("POST " & urlPath & ": " & CStr(item("cmd")) & " " & item.ToString(Formatting.None))
            Next
        End If

        If urlPath.EndsWith("session.json") Then
            Reply(context, 200, "{""errno"":0,""result"":{""login"":{""server_time"":" & DateTimeOffset.UtcNow.ToUnixTimeSeconds() & "}}}")
        Else
            Reply(context, 200, "{""errno"":0}")
        End If
    End Sub

    Private Function Md5Hex(text As String) As String
        Using md5Hasher As MD5 = MD5.Create()
            Return String.Concat(md5Hasher.ComputeHash(Encoding.UTF8.GetBytes(text)).Select(Function(b) b.ToString("X2")))
        End Using
    End Function

    Private Sub Reply(context As HttpListenerContext, status As Integer, json As String)
        Reply(context, status, Encoding.UTF8.GetBytes(json), "application/json")
    End Sub

    Private Sub Reply(context As HttpListenerContext, status As Integer, data As Byte(), contentType As String)
        With context.Response
            .StatusCode = status
            .ContentType = contentType
            .ContentLength64 = data.Length
            .OutputStream.Write(data, 0, data.Length)
            .Close()
        End With
    End Sub
End Module
