''' <summary>
''' Turns a SessionClient's machine details, plus the configured appid, into a login request and
''' sends it. Start stamps the current Unix time and a single "login" command carrying the
''' ProductId. It sends the serialized object through JsonApi.api_request, signed with the app key,
''' and parses the reply into a SessionLoginResult.
''' </summary>
Public Class SessionLogin
    Inherits SessionClient

    Private Const LoginCommand As String = "login"
    ''' <summary>
    ''' The page name is put into the placeholder of the AuthUrl template from settings.
    ''' </summary>
    Private ReadOnly LoginRequestUrl As String = String.Format(My.Settings.AuthUrl, "session.json")
    Public Property appid As String

    Public Shared Function Create(client As SessionClient) As SessionLogin
        Dim ret As New SessionLogin
        With ret
            .appid = My.Settings.appid
            .office_ver = client.office_ver
            .os_ver = client.os_ver
            .client_ver = client.client_ver
            .display = client.display
        End With
        Return ret
    End Function


    Public Function Start() As SessionLoginResult
        Dim loginSession = Me
        With loginSession
            ' Whole seconds since the Unix epoch, counted from the clock in UTC.
            .time = CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds)
            'login request
            Dim LoginCmds As New Commands
            Dim command As CommandItem = New CommandItem
            command.Add(ParameterType.cmd, LoginCommand)
            command.Add(ParameterType.client_uuid, ProductId.Value())
            LoginCmds.Add(command)
            .cmds = LoginCmds
        End With
        ' loginSession.ToString serializes this whole object as the request body, including the
        ' inherited fields, time, cmds and appid.
        Dim jsonStr As String = JsonApi.api_request(LoginRequestUrl, loginSession.ToString, My.Settings.appkey)
        Debug.Print(jsonStr)
        ' An empty reply means the request failed or timed out, and the caller gets Nothing.
        If String.IsNullOrEmpty(jsonStr) Then Return Nothing
        Dim retValue As SessionLoginResult = SessionLoginResult.FromJsonString(jsonStr)

        Return retValue
    End Function

End Class
