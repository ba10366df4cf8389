' Crops the pictures selected in the active PowerPoint window so their visible area matches a
' height and width entered in centimetres. Each time the window is activated, it re-reads the
' selection into the shared shape range. It enables the crop button only when that read succeeds.
' The crop handler then walks that range behind a progress dialog, trimming only the bottom and
' right edges. The size fields start from values stored under this window's settings section, with
' 4 and 5 as defaults.
Imports MahApps.Metro.Controls.Dialogs
Imports NetOffice.PowerPointApi
Imports System.Windows
Partial Public Class CropPictureWindow
    Private Const app_Sec As String = "CropPicture"
    Private ReadOnly App As NetOffice.PowerPointApi.Application = NetOffice.PowerPointApi.Application.GetActiveInstance
    Private ReadOnly _activeWindow As DocumentWindow = App.ActiveWindow
    Private shapes As ShapeRange
    ''' <summary>
    ''' Uses 72 points per inch and 2.54 cm per inch, so 72 pt gives 2.54 cm; the reverse function
    ''' below undoes it.
    ''' </summary>
    Private Function PointsToCentimeters(pt As Single) As Single
        Return (pt / 72) * 2.54
    End Function
    Private Function CentimetersToPoints(cm As Single) As Single
        Return (cm / 2.54) * 72
    End Function
    Private Sub MetroWindowCropPicture_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' The selection is re-read on every activation, so a selection changed in PowerPoint
            ' while this window was in the background is picked up. If reading the ShapeRange
            ' throws, shapes becomes Nothing and the crop button is disabled.
            shapes = _activeWindow.Selection.ShapeRange
        Catch ex As Exception
            shapes = Nothing
        End Try
        ButtonCrop.IsEnabled = shapes IsNot Nothing
    End Sub

    Private Sub MetroWindowCropPicture_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        NumericUpDownHeight.Value = CType(GetSetting("Fenvolix Tools", app_Sec, "PicH", 4), Double)
        NumericUpDownWidth.Value = CType(GetSetting("Fenvolix Tools", app_Sec, "PicW", 5), Double)
        With MetroDialogOptions
            .ColorScheme = MetroDialogColorScheme.Theme
            .AffirmativeButtonText = My.Resources.Resources.TextAffirmative
            .NegativeButtonText = My.Resources.Resources.TextCancel
        End With

    End Sub

    Private Async Sub ButtonCrop_Click(sender As Object, e As RoutedEventArgs)
        Dim controller = Await Me.ShowProgressAsync(My.Resources.Resources.TextPositingSelectedPictures, "")
        With controller
            .Minimum = 0
            .Maximum = shapes.Count
            .SetProgress(0)
            For index As Integer = 1 To shapes.Count
                Dim shape As Shape = shapes.Item(index)
                ' Shows a zero-padded counter such as 03/12.
                .SetMessage($"{index.ToString("D2")}/{shapes.Count.ToString("D2")}")
                ' Only pictures have a crop; any other shape in the selection is skipped.
                If shape.Type = NetOffice.OfficeApi.Enums.MsoShapeType.msoPicture AndAlso NumericUpDownWidth.Value IsNot Nothing AndAlso NumericUpDownHeight.Value IsNot Nothing Then
                    ' The crop is the current height minus the target, converted through
                    ' centimetres back to points. For example, a 283.46 pt (10 cm) picture with a
                    ' 4 cm target gets a CropBottom of 6 cm, about 170.08 pt, and its top edge
                    ' stays fixed.
                    shape.PictureFormat.CropBottom = CentimetersToPoints(PointsToCentimeters(shape.Height) - CSng(NumericUpDownHeight.Value))
                    shape.PictureFormat.CropRight = CentimetersToPoints(PointsToCentimeters(shape.Width) - CSng(NumericUpDownWidth.Value))
                End If
                .SetProgress(index)
            Next
            .SetMessage(My.Resources.Resources.TextDone)
            Await controller.CloseAsync()
        End With
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As RoutedEventArgs) Handles ButtonCancel.Click
        Close()
    End Sub
End Class
