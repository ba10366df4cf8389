''' <summary>
''' Reads colours off the screen.
''' </summary>
Public Class ColorPickerManager
    ''' <summary>
    ''' The colour of the screen pixel at x, y (screen coordinates).
    ''' </summary>
    Public Shared Function GetColor(x As Integer, y As Integer) As System.Windows.Media.Color
        Using pixel As New Bitmap(1, 1)
            Using g = Graphics.FromImage(pixel)
                g.CopyFromScreen(x, y, 0, 0, pixel.Size)
            End Using
            Dim c = pixel.GetPixel(0, 0)
            Return System.Windows.Media.Color.FromRgb(c.R, c.G, c.B)
        End Using
    End Function
End Class
