Imports Newtonsoft.Json

Public Class SessionLoginResult
    Public Property result As SessionResult
    Public Property errno As Long
    Public Property time_diff As Long

    Public Shared Function FromJsonString(JsonString As String) As SessionLoginResult
        Dim retValue As SessionLoginResult = JsonConvert.DeserializeObject(JsonString, GetType(SessionLoginResult))
        With retValue
            ' Rounded difference between server time and local time. For example, server 1000 and
            ' local 990 give 10; adding it to local seconds gives server time. An error reply has no
            ' login and keeps 0.
            If retValue.result?.login IsNot Nothing Then retValue.time_diff = CLng(retValue.result.login.server_time - (DateTime.Now - New DateTime(1970, 1, 1)).TotalSeconds)
        End With

        Return retValue

    End Function
End Class
