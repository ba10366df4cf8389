' A small working replacement for MahApps.Metro: the settings and choices of its dialogs.
Namespace MahApps.Metro.Controls.Dialogs

    Public Enum MessageDialogStyle
        Affirmative
        AffirmativeAndNegative
    End Enum

    Public Enum MessageDialogResult
        Negative
        Affirmative
    End Enum

    Public Enum MetroDialogColorScheme
        Theme
        Accented
    End Enum

    Public Class MetroDialogSettings
        Public Property AffirmativeButtonText As String = "OK"
        Public Property NegativeButtonText As String = "Cancel"
        Public Property ColorScheme As MetroDialogColorScheme = MetroDialogColorScheme.Theme
        Public Property AnimateShow As Boolean = True
        Public Property AnimateHide As Boolean = True
        ''' <summary>The highest the message may grow before it scrolls; zero, NaN or less sets no limit.</summary>
        Public Property MaximumBodyHeight As Double = Double.NaN
    End Class

End Namespace
