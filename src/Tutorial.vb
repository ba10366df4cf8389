' Stores and loads a list of tutorial records as JSON. The whole collection is read from a file or
' written to a file in one call. The lowercase property names of Tutorial are the JSON keys that
' Json.NET reads and writes. Tutorial.From builds one record and embeds its picture as Base64 PNG
' text.
Imports System.Collections.ObjectModel
Imports System.IO
Imports Newtonsoft.Json

Public Class Tutorials
    Inherits ObservableCollection(Of Tutorial)
    Public Shared Function FromJson(JsonFilePath As String) As Tutorials
        Using streamReader = File.OpenText(JsonFilePath)
            ' The whole file is read into one string before it is parsed.
            Return JsonConvert.DeserializeObject(Of Tutorials)(streamReader.ReadToEnd())
        End Using
    End Function

    Public Sub ToJsonFile(JsonFilePath As String)
        ' File.CreateText overwrites any existing file at this path.
        Using sw = File.CreateText(JsonFilePath)
            sw.Write(JsonConvert.SerializeObject(Me))
        End Using
    End Sub
End Class

Public Class Tutorial
    Public Property id As Integer
    Public Property title As String
    Public Property image As String
    Public Property cat As TutorialType
    Public Property desc As String
    Public Property url As String
    Public Property cost As CostType
    Public Property coupon As String
    Public Property price As String
    Public Shared Function From(imageFilePath As String, id As Integer, title As String, category As TutorialType,
                                desc As String, url As String, cost As CostType, coupon As String, price As String) As Tutorial
        Dim tutorial As New Tutorial
        With tutorial
            .id = id
            ' The image file is opened only to be encoded. Disposing it releases the lock that
            ' Image.FromFile holds on the file.
            Using img = Drawing.Image.FromFile(imageFilePath)
                .image = Base64Image.ImageToBase64(img, Drawing.Imaging.ImageFormat.Png)
            End Using
            .title = title
            .cat = category
            .desc = desc
            .url = url
            .cost = cost
            .coupon = coupon
            .price = price
        End With
        Return tutorial
    End Function
End Class
