Imports System.Net
Imports System.Threading

''' <summary>
''' An HttpListener on 127.0.0.1 at a free port that answers each request through a handler and
''' keeps what it received, for the add-in's web calls.
''' </summary>
Public Class LocalListener
    Implements IDisposable

    Public ReadOnly Property Prefix As String
    ''' <summary>
    ''' Each request's path and query, body bytes and headers, in the order served; Serve adds
    ''' entries under a lock on this list, so a test reading it while requests arrive should lock it
    ''' too.
    ''' </summary>
    Public ReadOnly Received As New List(Of (Url As String, Body As Byte(), Headers As WebHeaderCollection))
    ''' <summary>Headers added to every answer from now on.</summary>
    Public ReadOnly ResponseHeaders As New WebHeaderCollection()

    Private ReadOnly _listener As New HttpListener()
    Private ReadOnly _handler As Func(Of HttpListenerRequest, (Status As Integer, Body As Byte()))

    Public Sub New(handler As Func(Of HttpListenerRequest, (Status As Integer, Body As Byte())))
        _handler = handler
        ' Binding a TcpListener to port 0 lets the system choose a free port; it is stopped at
        ' once so the HttpListener can claim that port.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Prefix = $"http://127.0.0.1:{port}/"
        _listener.Prefixes.Add(Prefix)
        _listener.Start()
        ' A background thread does not keep the test process alive after the tests end.
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Serve()
        ' Once Dispose closes the listener, the pending GetContext throws, the catch swallows it,
        ' and IsListening ends the loop.
        While _listener.IsListening
            Try
                Dim ctx = _listener.GetContext()
                Dim ms As New MemoryStream()
                ' The body is copied before the handler runs, so the handler gets a request whose
                ' input stream is already read.
                ctx.Request.InputStream.CopyTo(ms)
                Dim answer = _handler(ctx.Request)
                SyncLock Received
                    Received.Add((ctx.Request.Url.PathAndQuery, ms.ToArray(), CType(ctx.Request.Headers, WebHeaderCollection)))
                End SyncLock
                ctx.Response.StatusCode = answer.Status
                ' ResponseHeaders is read for every answer, so headers added between requests
                ' apply from the next one on.
                ctx.Response.Headers.Add(ResponseHeaders)
                ctx.Response.ContentLength64 = answer.Body.Length
                ctx.Response.OutputStream.Write(answer.Body, 0, answer.Body.Length)
                ctx.Response.Close()
            Catch ex As Exception
            End Try
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Close()
    End Sub
End Class
