' Crops every picture among the shapes being processed so it fills a target size, entered in
' centimetres, without distortion. One click handler runs the whole job behind a cancellable
' progress dialog. It remembers the entered size, cuts the same amount from two opposite edges of
' each picture, then resizes the picture and puts it back at its old position. Any exception stops
' the loop and is reported only after the progress dialog has closed.
Imports System.Windows
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports NetOffice.OfficeApi.Enums

Partial Public Class CropPictureWindow
    Inherits MetroWindow

    Private Async Sub ButtonExcute_Click(sender As Object, e As RoutedEventArgs) Handles ButtonCrop.Click
        Dim controller As ProgressDialogController = Await DialogManager.ShowProgressAsync(Me, "Fenvolix Tools", My.Resources.TextProcessing, True)

        ' The raw value is stored so the next session can show it again, while the converted point
        ' value drives the crop.
        Dim s As String = NumericUpDownHeight.Value
        Dim h As Single = CentimetersToPoints(s)
        SaveSetting("Fenvolix Tools", app_Sec, "PicH", s)

        s = NumericUpDownWidth.Value
        Dim w As Single = CentimetersToPoints(s)
        SaveSetting("Fenvolix Tools", app_Sec, "PicW", s)

        Dim lastError As Exception = Nothing

        Try
            ' The shapes collection is indexed from 1, so i / shapes.Count reaches exactly 1 on
            ' the last shape.
            For i As Integer = 1 To shapes.Count
                Dim shape = shapes(i)
                controller.SetProgress(i / shapes.Count)
                controller.SetMessage(String.Format(My.Resources.MetroWindowCropPictureProcess, i))

                With shape
                    If .Type = MsoShapeType.msoPicture Then
                        ' The position is saved first because rescaling to the original size can
                        ' move the picture.
                        Dim l As Single = .Left, t As Single = .Top
                        ' Unlocking the aspect ratio lets Height and Width be set separately
                        ' later.
                        .LockAspectRatio = MsoTriState.msoFalse
                        .ScaleHeight(1, MsoTriState.msoTrue)
                        .ScaleWidth(1, MsoTriState.msoTrue)
                        Dim fullHeight As Single = .Height, fullWidth As Single = .Width

                        With .PictureFormat
                            Dim a As Single
                            ' For example, a 300 by 300 picture with a target of h 10 and w 20
                            ' gives 0.5, which is not above 1, so it takes the other branch: a =
                            ' (300 - 0.5 * 300) / 2 = 75 is cut from the top and the bottom,
                            ' leaving 300 by 150, the target's shape.
                            If h / w > fullHeight / fullWidth Then
                                a = (fullWidth - w / h * fullHeight) / 2
                                .CropLeft = a
                                .CropTop = 0
                                .CropRight = a
                                .CropBottom = 0
                            Else
                                a = (fullHeight - h / w * fullWidth) / 2
                                .CropLeft = 0
                                .CropTop = a
                                .CropBottom = a
                                .CropRight = 0
                            End If
                        End With

                        .Height = h
                        .Width = w
                        .Left = l
                        .Top = t
                        .LockAspectRatio = MsoTriState.msoTrue
                    End If
                End With

                ' Cancel is checked only after the current shape is finished, and the short delay
                ' lets the dialog redraw.
                If controller.IsCanceled Then Exit For
                Await Task.Delay(5)
            Next
        Catch ex As Exception
            lastError = ex
        End Try

        Await controller.CloseAsync()

        If lastError IsNot Nothing Then Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", lastError.Message)
    End Sub
End Class
