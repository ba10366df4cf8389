''' <summary>
''' Declares the AppIcons class, which adds no members or behavior of its own.
''' </summary>
Public Class AppIcons

End Class
