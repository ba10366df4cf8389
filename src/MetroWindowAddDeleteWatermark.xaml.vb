' Lets the user take the selected shapes as a watermark, then either paste tagged copies of them
' onto chosen slides or delete the shapes that carry the same tag. Capturing a selection stores
' the shape range, its slide and a clipboard snapshot, and shows a preview. Adding makes one
' random tag per shape, copies the source, pastes it onto each target slide and stamps tag and
' position onto the pasted shapes. Deleting reads the tag back from the selected shapes. The
' captured fields are refreshed whenever the selection button or either radio button fires.
Imports System.IO
Imports System.Windows
Imports NetOffice
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports MahApps.Metro.Controls.Dialogs

Public Class AddDeleteWatermarkWindow

#Region "常量/变量定义"

    ''' <summary>
    ''' Format whose presence on the clipboard shows that the shape copy has arrived.
    ''' </summary>
    Private Const ClipboardShapeFormat As String = "Art::GVML ClipFormat"
    ''' <summary>
    ''' Format read from the same clipboard data to build the preview image.
    ''' </summary>
    Private Const ClipboardImageFormat = "PNG"
    ''' <summary>
    ''' Tag name under which each watermark shape stores its random identifier.
    ''' </summary>
    Private Const WatermarkTag As String = "Fenvolix Tools Watermark"
    Private Const TaskDelayMilisecond As Integer = 10

    ''' <summary>
    ''' Both fields are bound once, when the window is created, to the PowerPoint instance and
    ''' window active at that moment.
    ''' </summary>
    Dim App As NetOffice.PowerPointApi.Application = NetOffice.PowerPointApi.Application.GetActiveInstance
    Dim Wnd As NetOffice.PowerPointApi.DocumentWindow = NetOffice.PowerPointApi.Application.GetActiveInstance.ActiveWindow

    Dim usedShapes As ShapeRange
    Dim usedShapesCilpboard As IDataObject
    Dim usedShapesParent As Slide
    ''' <summary>
    ''' Runs parallel to usedShapes by index: entry i-1 belongs to shape i.
    ''' </summary>
    ReadOnly usedShapesTag As New List(Of String)

    Private ReadOnly metroDialogSettings As New MetroDialogSettings With {.AffirmativeButtonText = My.Resources.TextAffirmative,
                                                                          .NegativeButtonText = My.Resources.TextCancel,
                                                                          .ColorScheme = MetroDialogColorScheme.Theme,
                                                                          .AnimateShow = False}

#End Region

#Region "软件水印"

    ''' <summary>
    ''' Any failure while capturing, such as having no shapes selected, resets the window to its
    ''' empty state instead of keeping stale shapes.
    ''' </summary>
    Private Sub ChangeUsedShapes()
        Try
            SetUsedShapes()
        Catch ex As Exception
            ClearUsedShapes()
        End Try
    End Sub

    Private Sub SetUsedShapes()
        Dim sele = Wnd.Selection.ShapeRange
        usedShapesParent = CType(sele.Parent, Slide)

        ' In add mode the selection is rebuilt by re-selecting the shapes by Id in the order the
        ' slide lists them, so shape order and tag index line up the same way on every paste.
        If RadAddWatermark.IsChecked Then
            Dim shape_id = sele.ToList.Select(Function(sp) sp.Id).ToList
            Wnd.Selection.Unselect()
            For Each sld_shape In usedShapesParent.Shapes.Range
                If shape_id.Contains(sld_shape.Id) Then sld_shape.Select(MsoTriState.msoFalse)
            Next
        End If

        usedShapes = Wnd.Selection.ShapeRange

        ' Clearing first keeps the polling loop from accepting an older object that already holds
        ' the shape format.
        Clipboard.Clear()

        usedShapes.Copy()
        ' Polls until the copy appears; the snapshot lets CopyUsedShapes paste the shapes back if
        ' the originals are gone.
        Do
            usedShapesCilpboard = Clipboard.GetDataObject
        Loop Until usedShapesCilpboard.GetData(ClipboardShapeFormat) IsNot Nothing

        UsedShapesIsNullGrid.Visibility = Visibility.Hidden
        Using imageStream As MemoryStream = CType(usedShapesCilpboard.GetData(ClipboardImageFormat), MemoryStream)
            ImageUsedShapes.Source = MemoryImageHandler.GetBitmapImageFormMemoryStream(imageStream)
        End Using

    End Sub

    ''' <summary>
    ''' Each release is guarded separately so the preview reset below is always reached.
    ''' </summary>
    Private Sub ClearUsedShapes()
        Try
            usedShapes = Nothing
        Catch ex As Exception

        End Try
        Try
            usedShapesParent = Nothing
        Catch ex As Exception

        End Try

        usedShapesCilpboard = Nothing
        usedShapesTag.Clear()

        UsedShapesIsNullGrid.Visibility = Visibility.Visible
        ImageUsedShapes.Source = Nothing
    End Sub

    ''' <summary>
    ''' Collects non-empty tag values from the selected shapes; shapes without the tag add nothing.
    ''' </summary>
    Private Sub GetUsedShapesTags()
        usedShapesTag.Clear()
        For Each sp In usedShapes
            Dim tagText As String = sp.Tags(WatermarkTag)
            If Len(tagText) > 0 Then
                usedShapesTag.Add(tagText)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends one random value per used shape: with 3 shapes, entries 0 to 2 are added.
    ''' </summary>
    Private Sub SetUsedShapesRandomTag()
        For index = 1 To usedShapes.Count
            usedShapesTag.Add(GetRandomThings.GetRandomFileNameWithoutExtension)
        Next
    End Sub

    ''' <summary>
    ''' If copying the stored range fails, for example because the shapes were deleted, the saved
    ''' snapshot is put back on the clipboard and pasted onto the original slide so usedShapes
    ''' points at live shapes again. With no snapshot, the error dialog is shown instead.
    ''' </summary>
    Private Sub CopyUsedShapes()
        Try
            usedShapes.Copy()
        Catch ex As Exception
            If IsNothing(usedShapesCilpboard) Then
                NoUsedShapeError()
                Exit Sub
            End If
            Clipboard.SetDataObject(usedShapesCilpboard)
            usedShapes = usedShapesParent.Shapes.Paste
        End Try
    End Sub

    ''' <summary>
    ''' The delay yields to the UI thread between slides.
    ''' </summary>
    Private Async Sub AddUsedShapesToSlides()
        ' Tags are made once, so every target slide gets the same tag values and a single delete
        ' later removes all the copies.
        Dim targetSlides As List(Of Slide) = SlidesSelector.SelectedSlides
        SetUsedShapesRandomTag()

        For Each sld In targetSlides
            CopyUsedShapes()
            ' The source shapes are tagged as well, so they can later be selected to drive the
            ' removal.
            ChangeShapesTagsAndPostion(usedShapes)
            ' The pasted copies get the tags, so the watermark can be found again for removal.
            Select Case SlidesSelector.PasteShapeMode
                Case PasteShapeMode.Paste
                    ChangeShapesTagsAndPostion(sld.Shapes.Paste())
                Case PasteShapeMode.Duplicate
                    ChangeShapesTagsAndPostion(sld.Shapes.Paste())
                Case PasteShapeMode.CopyEntireSlide
            End Select
            Await Task.Delay(TaskDelayMilisecond)
        Next
    End Sub



    ''' <summary>
    ''' Stamps tag i-1 and the position of source shape i onto target shape i, so the target range
    ''' is expected to match usedShapes in count and order.
    ''' </summary>
    Private Sub ChangeShapesTagsAndPostion(targetShapes As ShapeRange, Optional needRestorePosition As Boolean = True)
        For i = 1 To targetShapes.Count
            targetShapes(i).Tags.Add(WatermarkTag, usedShapesTag(i - 1))
            targetShapes(i).Top = usedShapes(i).Top
            targetShapes(i).Left = usedShapes(i).Left
        Next
    End Sub

    ''' <summary>
    ''' Deletes each shape on the chosen slides whose tag equals the first tag found on the selected
    ''' shapes.
    ''' </summary>
    Private Async Sub DeleteTagShapesInSlides()
        Dim targetSlides As List(Of Slide) = SlidesSelector.SelectedSlides
        GetUsedShapesTags()
        For Each sld In targetSlides
            Dim shapesRang As ShapeRange = sld.Shapes.Range
            For Each sp In shapesRang
                If sp.Tags(WatermarkTag) = usedShapesTag(0) Then sp.Delete()
            Next
            Await Task.Delay(TaskDelayMilisecond)
        Next
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As RoutedEventArgs) Handles ButtonOK.Click
        ' Starts a new undo entry before the changes begin.
        App.StartNewUndoEntry()
        If RadAddWatermark.IsChecked Then
            AddWatermark()
        Else
            DeleteWatermark()
        End If
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As RoutedEventArgs) Handles ButtonCancel.Click
        Close()
    End Sub

    Private Async Sub NoUsedShapeError()
        Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", My.Resources.ErrorNoOneSelectedShape, MessageDialogStyle.Affirmative, metroDialogSettings)
    End Sub

#End Region

#Region "事件/窗体处理"

    ''' <summary>
    ''' Hooks the button and both radio buttons to recapture the selection, and captures once so the
    ''' preview reflects the selection when the window opens.
    ''' </summary>
    Private Sub MetroWindowAddDeleteWatermark_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        SlidesSelector.SetApplication()
        AddHandler ButtonUseSelectedShapes.Click, AddressOf ChangeUsedShapes
        AddHandler RadAddWatermark.Checked, AddressOf ChangeUsedShapes
        AddHandler RadRemoveWatermark.Checked, AddressOf ChangeUsedShapes
        ChangeUsedShapes()
    End Sub

#End Region

End Class
