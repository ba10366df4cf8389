' Drives the join-images window through a shared progress dialog and a needRefresh flag.
' ExportAndJoin exports the images, merges them into PreviewHandler's origin file and loads the
' result, and it clears the flag. LoadPreview rebuilds the preview only while the flag is set.
' SaveJoinedImage writes the result to a path the user picks and closes the window on success.
' Each step waits briefly after changing the dialog text so it appears before the blocking work
' starts.
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs

Partial Public Class JoinImagesWindow
    Inherits MetroWindow

    Private Async Sub SaveJoinedImage(sender As Object, e As EventArgs)
        controller = Await DialogManager.ShowProgressAsync(Me, "Fenvolix Tools", My.Resources.MetroWindowJoinImagesProcessSaving, False)
        Await Task.Delay(100)

        Dim saveDialog As New System.Windows.Forms.SaveFileDialog

        With saveDialog
            .Filter = My.Resources.MetroWindowJoinImagesSaveFilter
            .Title = My.Resources.TextSaveAs
            ' The dialog starts with the presentation's name and folder.
            .FileName = IO.Path.GetFileNameWithoutExtension(Pres.Name)
            .InitialDirectory = IO.Path.GetDirectoryName(Pres.FullName)
        End With

        If saveDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Try
                Dim filepath As String = saveDialog.FileName
                PreviewHandler.SaveFile(filepath)

                ' On success the window is closed and the method returns at once, without reaching
                ' the later dialog close.
                Close()
                Exit Sub
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, "Fenvolix Tools")

            End Try
        End If

        Await controller.CloseAsync
    End Sub

    Private Async Sub LoadPreview()
        If needRefresh Then
            controller = Await DialogManager.ShowProgressAsync(Me, "Fenvolix Tools", My.Resources.MetroWindowJoinImagesProcessLoad, False, dialogSettings)
            Await Task.Delay(100)

            Try
                PreviewHandler.GeneratePreviewImage()

                needRefresh = False
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, "Fenvolix Tools")
                ' The flag is cleared even on failure, so a broken preview is not regenerated on
                ' every call.
                needRefresh = False
            End Try

            Await controller.CloseAsync
        End If
    End Sub

    Private Async Sub ExportAndJoin()
        TabItemPreview.IsSelected = True
        Dim lastError As Exception = Nothing

        Try
            controller = Await DialogManager.ShowProgressAsync(Me, "Fenvolix Tools", My.Resources.MetroWindowJoinImagesProcessExport, False)
            Await Task.Delay(50)

            ExportImages()

            controller.SetMessage(My.Resources.MetroWindowJoinImagesProcessJoin)
            Await Task.Delay(50)

            JoinImages.MergeImage(Settings, PreviewHandler.OriginFilePath)

            controller.SetMessage(My.Resources.MetroWindowJoinImagesProcessLoad)
            Await Task.Delay(50)

            PreviewHandler.LoadImage()
        Catch ex As Exception
            lastError = ex
        End Try

        Await controller.CloseAsync
        needRefresh = False

        ' If any stage fails, the settings tab is shown again so the input can be changed.
        If lastError IsNot Nothing Then
            Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", lastError.Message, MessageDialogStyle.Affirmative, dialogSettings)
            TabItemSettings.IsSelected = True
        End If
    End Sub

End Class
