' Applies the chosen formatting to every slide the selector returns, inside a MahApps progress
' dialog that ends in a completion message. When the first tab is selected, the master theme's
' font scheme goes to ApplyFontTheme before the slide loop. Each shape on each slide then goes to
' ingroup if it is a group, otherwise to nongroup.
Imports System.Windows
Imports MahApps.Metro.Controls.Dialogs
Imports MahApps.Metro.Controls
Imports NetOffice.OfficeApi.Enums

Partial Public Class OnekeyLibraryWindow
  Inherits MetroWindow

  Private Async Sub ApplyUniformToSlides(sender As Object, e As RoutedEventArgs)
    Dim SlideRange = SlidesSelector.GetSlideRange(App.ActiveWindow)
    ' With nothing to process, return before any dialog opens.
    If SlideRange Is Nothing Then Return
    Dim ProgressDialog As ProgressDialogController = Await DialogManager.ShowProgressAsync(Me, "Fenvolix Tools", My.Resources.TextSetting)
    Await Task.Delay(30)
    Dim SlidesCount As Integer = SlideRange.Count
    If TabsOnekey.SelectedIndex = 0 Then
      ApplyFontTheme(Pres.SlideMaster.Theme.ThemeFontScheme)
    End If
    For index As Integer = 1 To SlidesCount
      ' VB's / gives a Double, so slide 3 of 4 reports 0.75 rather than integer 0.
      ProgressDialog.SetProgress(index / SlidesCount)
      ProgressDialog.SetMessage(My.Resources.TextApplyTo + index.ToString + "/" + SlidesCount.ToString)
      ' The slide range is indexed from 1, matching the loop bounds.
      For Each Shape In SlideRange(index).Shapes
        If Shape.Type = MsoShapeType.msoGroup Then
          ingroup(Shape)
        Else
          nongroup(Shape)
        End If
      Next
      ' Awaiting lets the progress dialog repaint between slides.
      Await Task.Delay(30)
    Next
    ' The progress dialog is closed before the completion message opens.
    Await ProgressDialog.CloseAsync()
    Dim dialogSettings As New MetroDialogSettings
    dialogSettings.AffirmativeButtonText = My.Resources.TextAffirmative
    Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", My.Resources.TextDone, MessageDialogStyle.Affirmative, dialogSettings)
  End Sub
End Class
