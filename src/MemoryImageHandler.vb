Imports System.IO
Imports System.Windows.Media.Imaging

''' <summary>
''' Memory Image Handler. 内存图像处理
''' </summary>
''' <remarks></remarks>
Public Class MemoryImageHandler
    ''' <summary>
    ''' Get BitmapImage from a MemoryStream. 从内存流中获取BitmapImage
    ''' </summary>
    ''' <param name="ImageMemory">The MemoryStream of an image. 图像的内存流</param>
    ''' <returns>The image is shown as BitmapImage. 以BitmapImage返回的图像</returns>
    ''' <remarks></remarks>
    Public Shared Function GetBitmapImageFormMemoryStream(ImageMemory As MemoryStream) As BitmapImage
        Dim bmp As New BitmapImage
        With bmp
            .BeginInit()
            ' OnLoad decodes the whole stream during EndInit, so the caller may dispose it after
            ' return. Freeze lets other threads use the image.
            .CacheOption = BitmapCacheOption.OnLoad
            .StreamSource = ImageMemory
            .EndInit()
            .Freeze()
        End With
        Return bmp
    End Function
End Class

''' <summary>
''' Shows a base64 image, such as a Tutorial's, through MemoryImageHandler. 将 base64 图像显示为 BitmapImage
''' </summary>
Public Class Base64ImageConverter
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        Return MemoryImageHandler.GetBitmapImageFormMemoryStream(New MemoryStream(System.Convert.FromBase64String(value)))
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
