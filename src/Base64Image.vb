Namespace Global.Fenvolix.Core.Tools
    Public Class Base64Image
        ''' <summary>
        ''' Encodes the image in the given format and returns the bytes as Base64 text.
        ''' </summary>
        Public Shared Function ImageToBase64(image As Drawing.Image, format As Drawing.Imaging.ImageFormat) As String
            Using stream As New IO.MemoryStream
                image.Save(stream, format)
                Return Convert.ToBase64String(stream.ToArray())
            End Using
        End Function
    End Class
End Namespace
