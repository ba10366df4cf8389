''' <summary>
''' Wraps installed System.Drawing font families so they can be bound in WPF. FontName keeps one
''' family, reports its name, and builds a new WPF Media FontFamily from that name on every read.
''' FontList fills itself with one FontName per installed family when constructed.
''' </summary>
Public Class FontName
    Private _fontfamily As FontFamily

    Public ReadOnly Property Name As String
        Get
            Return _fontfamily.Name
        End Get
    End Property

    Public ReadOnly Property FontFamilyName As System.Windows.Media.FontFamily
        Get
            Return New System.Windows.Media.FontFamily(_fontfamily.Name)
        End Get
    End Property

    Public Sub New(ByVal fontfamily As System.Drawing.FontFamily)
        _fontfamily = fontfamily
    End Sub

    Public Overrides Function ToString() As String
        Return _fontfamily.Name
    End Function
End Class

Public Class FontList
    Inherits List(Of FontName)

    Dim _list As List(Of FontName) 'useless code

    Public Sub New()
        _list = Me
        For Each font In FontFamily.Families
            _list.Add(New FontName(font))
        Next
    End Sub

End Class
