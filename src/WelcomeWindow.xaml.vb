' Runs when the welcome flip view is dismissed. If pages remain, it asks for confirmation, then
' stores that the welcome should not show again and closes the window.
Imports System.Windows
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs

Partial Public Class WelcomeWindow
  Inherits MetroWindow

  Private Async Sub DialogueWelcomeLoaded(sender As Object, e As RoutedEventArgs)
    Dim dialogSettings As New MetroDialogSettings
    dialogSettings.AffirmativeButtonText = My.Resources.TextYes
    dialogSettings.NegativeButtonText = My.Resources.TextNo
    ' Example: 5 pages with page index 2 selected gives 5-2-1 = 2 unseen pages in the message. On
    ' the last page no question is asked.
    If FlipViewWelcome.SelectedIndex < FlipViewWelcome.Items.Count - 1 Then
      Dim dialogResult As MessageDialogResult = Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", String.Format(My.Resources.MetroWindowWelcomeShowInformation, FlipViewWelcome.Items.Count - FlipViewWelcome.SelectedIndex - 1), MessageDialogStyle.AffirmativeAndNegative, dialogSettings)
      ' Any answer other than Yes keeps the window open and leaves the setting unchanged.
      If dialogResult <> MessageDialogResult.Affirmative Then Return
    End If
    ' SaveSetting writes False to the registry as text.
    SaveSetting("Fenvolix Tools", "Fenvolix Tools", "ShowWelcome", False)
    Me.Close()
  End Sub

End Class
