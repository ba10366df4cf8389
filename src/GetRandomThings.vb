Namespace Global.Fenvolix.Core.Tools
    Public Class GetRandomThings
        Private Shared ReadOnly Generator As New Random

        ''' <summary>
        ''' Eight random letters and digits, usable as a file or folder name.
        ''' </summary>
        Public Shared Function GetRandomFileNameWithoutExtension() As String
            Return IO.Path.GetFileNameWithoutExtension(IO.Path.GetRandomFileName())
        End Function

        ''' <summary>
        ''' A random integer from min up to but not including max.
        ''' </summary>
        Public Shared Function GetRandomIntegerBetween(min As Integer, max As Integer) As Integer
            SyncLock Generator
                Return Generator.Next(min, max)
            End SyncLock
        End Function
    End Class
End Namespace
