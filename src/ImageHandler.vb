Namespace Global.Fenvolix.Core.Tools
    Public Class ImageHandler
        ''' <summary>
        ''' Writes the bitmap to fileName as a JPEG at the given quality, 0 to 100.
        ''' </summary>
        Public Shared Sub EncoderJpegImage(bitmap As Bitmap, fileName As String, quality As Long)
            Dim jpegEncoder = Drawing.Imaging.ImageCodecInfo.GetImageEncoders().First(Function(codec) codec.FormatID = Drawing.Imaging.ImageFormat.Jpeg.Guid)
            Using parameters As New Drawing.Imaging.EncoderParameters(1)
                parameters.Param(0) = New Drawing.Imaging.EncoderParameter(Drawing.Imaging.Encoder.Quality, quality)
                bitmap.Save(fileName, jpegEncoder, parameters)
            End Using
        End Sub

        ''' <summary>
        ''' Writes the info's PreviewFilePath: its origin image scaled to ImageWidth, keeping the
        ''' aspect ratio, at ImageQuality.
        ''' </summary>
        Public Shared Sub Save(info As Global.Fenvolix.Tools.JoinImageInfo)
            Using origin As New Bitmap(info.OriginFilePath)
                Dim height As Integer = CInt(Math.Round(origin.Height * info.ImageWidth / origin.Width))
                Using preview As New Bitmap(origin, info.ImageWidth, height)
                    EncoderJpegImage(preview, info.PreviewFilePath, info.ImageQuality)
                End Using
            End Using
        End Sub
    End Class
End Namespace
