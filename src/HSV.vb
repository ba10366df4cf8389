Namespace Global.Fenvolix.Core.Tools
    ''' <summary>
    ''' A colour as hue (0–359 degrees), saturation and value (0–100 each).
    ''' </summary>
    Public Structure HSV
        Public H As Integer
        Public S As Integer
        Public V As Integer

        Public Shared Function FromColor(color As Windows.Media.Color) As HSV
            Dim r As Double = color.R / 255, g As Double = color.G / 255, b As Double = color.B / 255
            Dim max As Double = Math.Max(r, Math.Max(g, b))
            Dim delta As Double = max - Math.Min(r, Math.Min(g, b))
            Dim sector As Double = 0
            ' A grey has delta 0 and keeps hue 0; black also gets saturation 0 through the max = 0
            ' check below.
            If delta > 0 Then
                ' The sector runs from 0 to under 6, counted from the largest channel: red starts
                ' at 0, green at 2, blue at 4. Orange (255, 128, 0) gives r 1, g 0.502, b 0, delta
                ' 1 and sector 0.502, so H 30, S 100, V 100.
                If max = r Then
                    sector = (g - b) / delta
                    ' When red is largest and blue is above green, the sector comes out negative
                    ' and wraps into 5 to 6.
                    If sector < 0 Then sector += 6
                ElseIf max = g Then
                    sector = 2 + (b - r) / delta
                Else
                    sector = 4 + (r - g) / delta
                End If
            End If
            Dim ret As HSV
            ' A hue that rounds up to 360 wraps to 0.
            ret.H = CInt(Math.Round(sector * 60)) Mod 360
            ret.S = If(max = 0, 0, CInt(Math.Round(delta / max * 100)))
            ret.V = CInt(Math.Round(max * 100))
            Return ret
        End Function

        Public Shared Function FromSolidColorBrush(brush As Windows.Media.SolidColorBrush) As HSV
            Return FromColor(brush.Color)
        End Function

        Public Function ToColor() As Windows.Media.Color
            Dim chroma As Double = V / 100 * S / 100
            Dim sector As Double = (H Mod 360) / 60
            Dim x As Double = chroma * (1 - Math.Abs(sector Mod 2 - 1))
            Dim r As Double, g As Double, b As Double
            Select Case Math.Floor(sector)
                Case 0
                    r = chroma : g = x
                Case 1
                    r = x : g = chroma
                Case 2
                    g = chroma : b = x
                Case 3
                    g = x : b = chroma
                Case 4
                    r = x : b = chroma
                Case Else
                    r = chroma : b = x
            End Select
            ' m lifts every channel so that the largest equals V. H 30, S 100, V 100 gives chroma
            ' 1, x 0.5 and m 0, so r is 255 and g is 127.5, which CByte rounds to the even 128:
            ' orange comes back unchanged.
            Dim m As Double = V / 100 - chroma
            Return Windows.Media.Color.FromRgb(CByte((r + m) * 255), CByte((g + m) * 255), CByte((b + m) * 255))
        End Function
    End Structure
End Namespace
