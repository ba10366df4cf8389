Namespace Global.Fenvolix.Core.Tools
    ''' <summary>
    ''' A colour as red, green and blue channels. The channels are Singles so that a per-step
    ''' difference between two colours, which can be fractional or negative, fits too.
    ''' </summary>
    Public Structure RGB
        Public R As Single
        Public G As Single
        Public B As Single

        Public Sub New(r As Single, g As Single, b As Single)
            Me.R = r
            Me.G = g
            Me.B = b
        End Sub

        ''' <summary>
        ''' Office's colour integer: red in the low byte, then green, then blue. Channels are rounded.
        ''' </summary>
        Public Function ToLong() As Long
            Return CLng(Math.Round(R)) + CLng(Math.Round(G)) * &H100 + CLng(Math.Round(B)) * &H10000
        End Function

        Public Shared Function FromLong(value As Long) As RGB
            Return New RGB(value And &HFF, (value >> 8) And &HFF, (value >> 16) And &HFF)
        End Function

        Public Shared Function FromColor(color As Windows.Media.Color) As RGB
            Return New RGB(color.R, color.G, color.B)
        End Function

        Public Function ToColor() As Windows.Media.Color
            Return Windows.Media.Color.FromRgb(CByte(R), CByte(G), CByte(B))
        End Function

        Public Shared Function FromSolidColorBrush(brush As Windows.Media.SolidColorBrush) As RGB
            Return FromColor(brush.Color)
        End Function

        Public Function ToSolidColorBrush() As Windows.Media.SolidColorBrush
            Return New Windows.Media.SolidColorBrush(ToColor())
        End Function
    End Structure
End Namespace
