Imports MahApps.Metro
Imports MahApps.Metro.Controls.Dialogs
Imports Newtonsoft.Json
Imports System.IO
Imports System.Windows
Imports System.Windows.Media.Animation

Partial Public Class AboutWindow
    Inherits MahApps.Metro.Controls.MetroWindow

    ''' <summary>
    ''' Deletes any leftover update file and makes sure the temp folder exists, then shows a
    ''' progress dialog while the update check runs, and reports any failure once that dialog is
    ''' gone.
    ''' </summary>
    Private Async Sub RunUpdateCheck(sender As Object, e As RoutedEventArgs)
        ' Failures while preparing files are swallowed, so the update check still runs even if the
        ' delete or folder creation fails.
        Try
            If File.Exists(ThisAddIn.TempUpdateJson) Then
                File.Delete(ThisAddIn.TempUpdateJson)
            End If
            If Not Directory.Exists(ThisAddIn.TempFolder) Then
                Directory.CreateDirectory(ThisAddIn.TempFolder)
            End If
        Catch ex As Exception
        End Try

        Dim updateError As Exception
        progressDialogController = Await DialogManager.ShowProgressAsync(Me, "Fenvolix Tools", My.Resources.MetroWindowAboutUpdateCheckingUpdate)
        ' The short pause gives the progress dialog time to appear before CheckUpdate runs without
        ' an Await on this thread.
        Await Task.Delay(100)
        Try
            ThisAddIn.Update = ThisAddIn.CheckUpdate()
            ' NeedUpdate is worked out from the result stored just above, so these two steps must
            ' stay in this order.
            ThisAddIn.NeedUpdate = ThisAddIn.IsNewVersion(ThisAddIn.Update)
            GenerateUpdateStatus()
        Catch ex2 As Exception
            updateError = ex2
        End Try
        ' The dialog closes whether the check succeeded or threw.
        Await progressDialogController.CloseAsync

        ' The error is kept and shown only here, after the progress dialog has closed.
        If updateError IsNot Nothing Then
            Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", updateError.Message)
        End If
    End Sub

End Class
