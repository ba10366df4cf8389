' Holds display settings parsed from a JSON string; Editable is nullable, so an absent key stays
' distinct from False.
Imports Newtonsoft.Json

Public Class UISettings
    Public Property MinimumVersion As Single
    Public Property Editable As Boolean?
    Public Property Formula As String
    Public Property EditionType As EditionType
    Public Shared Function FromJsonString(JsonString As String) As UISettings
        Return JsonConvert.DeserializeObject(Of UISettings)(JsonString)
    End Function
End Class
