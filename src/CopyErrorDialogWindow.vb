' Reports a copy failure in a one-button dialog, adding the exception message to a resource text,
' then closes this window after the user confirms.
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs

Partial Public Class CopyErrorDialogWindow
    Inherits MetroWindow

    Private Async Sub ShowCopyError(ex As Exception)
        Dim Settings = New MetroDialogSettings() With {.AffirmativeButtonText = My.Resources.TextAffirmative}
        Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", My.Resources.MetroWindowCopyNoShapeError & vbCrLf & ex.Message, MessageDialogStyle.Affirmative, Settings)
        Close()
    End Sub

End Class
