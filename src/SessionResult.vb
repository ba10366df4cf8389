''' <summary>
''' The "result" part of a sign-in reply: {"login":{"server_time":…}}.
''' </summary>
Public Class SessionResult
    Public Property login As LoginResult

    Public Class LoginResult
        ''' <summary>
        ''' The server's clock in whole seconds since the Unix epoch.
        ''' </summary>
        Public Property server_time As Long
    End Class
End Class
