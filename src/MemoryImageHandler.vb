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
