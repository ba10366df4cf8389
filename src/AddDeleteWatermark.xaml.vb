' Adds watermark shapes to, and removes them from, the slides chosen in SlidesSelector, reporting
' through MahApps progress and message dialogs. Adding takes the shapes gathered by
' CopyUsedShapes, tags them and fits them to the slide size, then pastes them onto each other
' selected slide. Deleting loads the known watermark tag values, collects every shape whose
' WatermarkTag value is among them, asks the user to confirm the count, then deletes them one at a
' time. Both paths call ClearUsedShapes after their main loop.
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums

Partial Public Class AddDeleteWatermarkWindow
    Inherits MetroWindow

    Private Async Sub AddWatermark()
        Dim controller As ProgressDialogController
        ' The True argument makes this dialog cancellable, and the slide loop checks IsCanceled
        ' before each slide.
        controller = Await DialogManager.ShowProgressAsync(Me, "Fenvolix Tools", My.Resources.TextProcessing, True, metroDialogSettings)

        Call CopyUsedShapes()

        If Not usedShapes Is Nothing Then
            '为Shape添加随机Tags。
            Call SetUsedShapesRandomTag()

            '修改水印Shape的位置属性以匹配当前幻灯片大小。
            Call ChangeShapesTagsAndPostion(usedShapes, False)

            Dim slidesRange As SlideRange = SlidesSelector.SlideRange
            If Not slidesRange Is Nothing Then
                Dim slidesCount As Integer = slidesRange.Count
                ' SlideRange is 1-based, so progress runs from 1/slidesCount up to exactly 1.0;
                ' with three slides it shows 0.33, 0.67, then 1.0. An empty range skips the loop.
                For index As Integer = 1 To slidesCount

                    If controller.IsCanceled Then Exit For

                    controller.SetMessage(String.Format(My.Resources.MetroWindowAddDeleteWatermarkAddProcess, index))
                    controller.SetProgress(CDbl(index) / CDbl(slidesCount))

                    Dim tmpSlide As Slide = slidesRange(index)

                    ' The slide the watermark shapes came from already holds them, so it is
                    ' skipped to avoid a duplicate copy there. Slides are told apart by ID, as each
                    ' lookup gives a new wrapper object.
                    If tmpSlide.SlideID <> usedShapesParent.SlideID Then
                        '粘贴Shapes到幻灯片，并且为了兼容之前的幻灯片大小，需要修改粘贴后的Shapes的Tag和位置
                        Call ChangeShapesTagsAndPostion(tmpSlide.Shapes.Paste(), True)
                    End If

                    ' Yields to the UI thread so the dialog can redraw and a cancel click is
                    ' noticed between slides.
                    Await Task.Delay(TaskDelayMilisecond)

                Next

                ' Also reached after a cancel, because Exit For only leaves the loop.
                Call ClearUsedShapes()
            End If

        End If


        Await controller.CloseAsync()


    End Sub

    Private Async Sub DeleteWatermark()
        Dim controller As ProgressDialogController
        ' False makes this first dialog non-cancellable, since it only covers loading the tags and
        ' scanning the slides.
        controller = Await DialogManager.ShowProgressAsync(Me, "Fenvolix Tools", My.Resources.TextProcessing, False, metroDialogSettings)

        Call GetUsedShapesTags()

        Await Task.Delay(TaskDelayMilisecond)

        Dim deleteShapes As New List(Of Shape)
        Dim slidesRange As SlideRange = SlidesSelector.SlideRange
        If Not slidesRange Is Nothing Then

            '因为Shape.Delete好像会报错，所以需要循环储存完再删除

            For Each slide As Slide In slidesRange
                For Each shp As Shape In slide.Shapes
                    ' Shapes are matched by the value stored under WatermarkTag, not by name, so
                    ' every pasted copy carrying a known tag value is found.
                    If usedShapesTag.Contains(shp.Tags(WatermarkTag)) Then
                        deleteShapes.Add(shp)
                    End If
                Next
            Next

            ' The count shown to the user is final only after every selected slide has been
            ' scanned.
            Await controller.CloseAsync()

            Dim result As MessageDialogResult = Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools",
                                                                                                String.Format(My.Resources.MetroWindowAddDeleteWatermarkDeleteCount, deleteShapes.Count),
                                                                                                MessageDialogStyle.AffirmativeAndNegative, metroDialogSettings)

            If result = MessageDialogResult.Affirmative Then

                controller = Await DialogManager.ShowProgressAsync(Me, "Fenvolix Tools", My.Resources.TextProcessing, True, metroDialogSettings)
                Dim deleteShapesCount As Integer = deleteShapes.Count
                ' deleteShapes is zero-based, hence index - 1, while the 1-based counter drives
                ' the message and the progress ratio.
                For index As Integer = 1 To deleteShapesCount
                    If controller.IsCanceled Then Exit For
                    controller.SetMessage(String.Format(My.Resources.MetroWindowAddDeleteWatermarkDeleteProcess, index))
                    controller.SetProgress(CDbl(index) / CDbl(deleteShapesCount))
                    deleteShapes(index - 1).Delete()
                    Await Task.Delay(TaskDelayMilisecond)
                Next
                Call ClearUsedShapes()
                Await controller.CloseAsync()
            End If

        Else
            ' With no selected slides nothing is scanned or confirmed; the dialog simply closes.
            Await controller.CloseAsync()
        End If


    End Sub

End Class
