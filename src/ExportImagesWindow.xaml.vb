' Exports the slides picked in a slide selector control as PNG images into the user's temporary
' folder, at a width taken from a numeric field. At initialization the selector is handed the
' active PowerPoint instance, and the width is restored from stored settings, defaulting to 1024.
' The width is written back when the window closes, so the next opening starts from the last value
' used. When nothing is selected, the save handler shows a warning and stops; otherwise it exports
' slide by slide behind a progress dialog.
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.PowerPointApi
Imports MahApps.Metro.Controls.Dialogs
Imports System.Windows
Partial Public Class ExportImagesWindow
    Private app_Sec As String = "ExportImages"
    Private App As NetOffice.PowerPointApi.Application = NetOffice.PowerPointApi.Application.GetActiveInstance
    Private Async Sub ButtonSave_Click(sender As Object, e As RoutedEventArgs) Handles ButtonSave.Click
        Dim saveSlides As List(Of Slide) = SlidesSelector.SelectedSlides
        If saveSlides.Count = 0 Then
            Dim settings As New MetroDialogSettings
            With settings
                .ColorScheme = MetroDialogColorScheme.Accented
                .AffirmativeButtonText = My.Resources.Resources.TextAffirmative
                .NegativeButtonText = My.Resources.Resources.TextCancel

                .AnimateHide = True
                .AnimateShow = True
                .MaximumBodyHeight = 0
            End With
            Try
                ' Errors from showing the warning are swallowed, so the handler still returns
                ' without exporting.
                Await Me.ShowMessageAsync(My.Resources.Resources.TextWarning, My.Resources.Resources.TextNoSlidesAreSelected, MessageDialogStyle.Affirmative, settings)
            Catch ex As Exception

            End Try
            Return
        End If
        Dim controller = Await Me.ShowProgressAsync(My.Resources.Resources.TextPleaseWait, "")
        With controller
            .Minimum = 0
            .Maximum = SlidesSelector.SelectedSlides.Count
            .SetProgress(0)
            Dim exported As Integer = 0
            For Each slide As Slide In saveSlides
                .SetMessage($"{(exported + 1).ToString("D2")}/{SlidesSelector.SelectedSlides.Count.ToString("D2")}")

                ' The file name depends only on the slide's SlideID, so exporting the same slide
                ' again targets the same path.
                Dim tempName = $"{slide.SlideID}.png"
                ' GetTempPath ends in a directory separator, which lets the name be appended
                ' directly.
                slide.Export(IO.Path.GetTempPath & tempName, My.Resources.Resources.LabelPng, numWidth.Value)
                exported += 1
                .SetProgress(exported)
            Next
            .SetMessage(My.Resources.Resources.TextDone)
            Await controller.CloseAsync()
        End With
    End Sub

    Private Sub ButtonExit_Click(sender As Object, e As RoutedEventArgs) Handles ButtonExit.Click
        Close()
    End Sub

    Private Sub MetroWindowExportImages_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Saving here on Closed is what lets the Initialized handler restore the last width.
        SaveSetting("Fenvolix Tools", app_Sec, "numWidth", numWidth.Value)
    End Sub

    Private Sub MetroWindowExportImages_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        SlidesSelector.SetApplication(App)
        numWidth.Value = GetSetting("Fenvolix Tools", app_Sec, "numWidth", 1024)
    End Sub

    Private Sub SlidesSelector_SlideRangeChange(sender As Object, e As RoutedEventArgs) Handles SlidesSelector.SlideRangeChange

    End Sub
End Class
