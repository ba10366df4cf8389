''' <summary>
''' Usage statistics: signs in once at start-up, then posts the name of each ribbon feature used to
''' StatisticsUrl. Both run on background threads and swallow their errors, so they never hold up
''' or break the caller.
''' </summary>
Public Class Statistics
    Private Const FunctionCommand As String = "function"
    ''' <summary>
    ''' "statistics.json" fills the {0} placeholder of StatisticsUrl.
    ''' </summary>
    Private Const StatisticsJson As String = "statistics.json"

    Private ReadOnly Client As SessionClient
    ''' <summary>
    ''' Server time minus local time in seconds; 0 until the sign-in has answered.
    ''' </summary>
    Private TimeDiff As Long

    Private Sub New(client As SessionClient)
        Me.Client = client
    End Sub

    Public Shared Function Create() As Statistics
        Return Create(SessionClient.CreateClient())
    End Function

    Public Shared Function Create(client As SessionClient) As Statistics
        Dim ret As New Statistics(client)
        RunInBackground(Sub()
                            Dim result As SessionLoginResult = SessionLogin.Create(client).Start()
                            If result IsNot Nothing Then ret.TimeDiff = result.time_diff
                        End Sub)
        Return ret
    End Function

    Public Sub PostFunctionDataThread(functionName As String)
        RunInBackground(Sub() PostFunctionData(functionName))
    End Sub

    Private Sub PostFunctionData(functionName As String)
        ' SessionLogin.Create copies the client's details and adds appid.
        Dim session As SessionLogin = SessionLogin.Create(Client)
        session.time = CLng((DateTime.Now - New DateTime(1970, 1, 1)).TotalSeconds) + TimeDiff
        Dim command As New CommandItem
        command.Add(ParameterType.cmd, FunctionCommand)
        command.Add(ParameterType.client_uuid, ProductId.Value())
        command.Add(ParameterType.tag, functionName)
        session.cmds = New Commands From {command}
        JsonApi.api_request(String.Format(My.Settings.StatisticsUrl, StatisticsJson), session.ToString, My.Settings.appkey)
    End Sub

    Private Shared Sub RunInBackground(work As Action)
        Dim worker As New Threading.Thread(Sub()
                                               Try
                                                   work()
                                               Catch ex As Exception
                                                   Debug.Print(ex.Message)
                                               End Try
                                           End Sub)
        worker.IsBackground = True
        worker.Start()
    End Sub
End Class
