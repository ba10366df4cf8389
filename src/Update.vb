' Describes an available update: its version, download address, MD5 checksum and description
' lines. It is read from a JSON file or a JSON string, and ToString writes it back out as JSON.
' Both readers match JSON keys to these property names.
Imports System.IO
Imports Newtonsoft.Json
Public Class Update
    Public Property Name As String
    Public Property Version As String
    Public Property DownloadUrl As String
    Public Property MD5 As String
    Public Property Description As String
    Public Property Detials As String()

    Public Shared Function FromJsonFile(JsonFilePath As String) As Update
        Using sr As StreamReader = File.OpenText(JsonFilePath)
            Dim serializer = New JsonSerializer
            ' The serializer reads straight from the stream rather than from one string built
            ' first.
            Return CType(serializer.Deserialize(sr, GetType(Update)), Update)
        End Using
    End Function

    Public Shared Function FromJsonString(JsonString As String) As Update
        Return DirectCast(JsonConvert.DeserializeObject(JsonString, GetType(Update)), Update)
    End Function
    Public Overrides Function ToString() As String
        Return JsonConvert.SerializeObject(Me)
    End Function
End Class
