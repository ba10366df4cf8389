' Lets the user view and toggle the lock flags of the shapes on one PowerPoint slide by
' round-tripping that slide through the clipboard and the Open XML SDK. RefreshSlide copies the
' selected slide into a temporary .pptx, parses its slide into an OpenXmlSlide that the grid binds
' to, and remembers the slide's ID and the clipboard data. The lock buttons flip properties on
' those in-memory shapes. ApplySlide writes their XML back into the temporary package, pastes it
' as a new slide at the current position and deletes the cached slide. Each clipboard use saves
' the user's clipboard first and restores it afterwards, and the temporary file is deleted when
' the window closes.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports DocumentFormat.OpenXml.Packaging
Imports PML = DocumentFormat.OpenXml.Presentation
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

Public Class ShapeLockWindow
    Inherits MahApps.Metro.Controls.MetroWindow

    ''' <summary>
    ''' WithEvents lets the selection-change handler below run, and setting this field to Nothing on
    ''' close detaches that handler.
    ''' </summary>
    Private WithEvents App As NetOffice.PowerPointApi.Application = NetOffice.PowerPointApi.Application.GetActiveInstance
    ''' <summary>
    ''' Fixed to the presentation that was active at construction; the selection handler and the
    ''' buttons act only on this presentation's active window.
    ''' </summary>
    Private Pres As Presentation = App.ActivePresentation
    ''' <summary>
    ''' Clipboard format name under which ApplySlide places the edited package so that Slides.Paste
    ''' reads it as a slide.
    ''' </summary>
    Private Const MDataObjectFromat As String = "PowerPoint 14.0 Slides Package"
    ''' <summary>
    ''' Path of the temporary .pptx holding the copied slide; each refresh deletes the previous file
    ''' and sets a new path.
    ''' </summary>
    Private mSlideTempFile As String
    ''' <summary>
    ''' ID of the slide last refreshed or applied; ApplySlide compares the current slide against it.
    ''' </summary>
    Private mSlideId As Integer
    Private mSlide As Slide
    Private mSlideDataObject As IDataObject
    Private mListShapesId As List(Of Integer)
    ''' <summary>
    ''' Shapes parsed from the temporary slide; this is both the grid's items source and the source
    ''' of the XML written back on apply.
    ''' </summary>
    Private mListShapes As OpenXmlSlide

    Private Sub MetroWindowShapeLock_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        App = Nothing
        Try
            ' Deletion errors are ignored, including the case where no slide was ever refreshed.
            IO.File.Delete(mSlideTempFile)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub MetroWindowShapeLock_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        RefreshSlide(App.ActiveWindow.Selection)
    End Sub
    ''' <summary>
    ''' Sel is not used; the selection is read from Pres's active window, so selection changes in
    ''' other presentations have no effect.
    ''' </summary>
    Private Sub App_WindowSelectionChange(Sel As Selection) Handles App.WindowSelectionChangeEvent
        Dim docWin As DocumentWindow = GetPresActiveWindow(Pres)
        If docWin IsNot Nothing Then
            If AutoRefresh.IsChecked Then
                RefreshSlide(docWin.Selection)
            End If
            If AutoSelect.IsChecked Then
                RefreshShapeSelected(docWin.Selection)
            End If
        End If
    End Sub
    Private Sub ButtonRefresht_Click(sender As Object, e As Windows.RoutedEventArgs) Handles ButtonRefresh.Click
        RefreshSlide(GetPresActiveWindow(Pres)?.Selection)
    End Sub
    Private Sub ButtonApply_Click(sender As Object, e As Windows.RoutedEventArgs) Handles ButtonApply.Click
        ApplySlide(GetPresActiveWindow(Pres)?.Selection, False)
    End Sub
    ''' <summary>
    ''' Right-click forces the apply even when the selected slide is not the one last refreshed.
    ''' </summary>
    Private Sub ButtonApply_MouseRightButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles ButtonApply.MouseRightButtonUp
        ApplySlide(GetPresActiveWindow(Pres)?.Selection, True)
    End Sub

    ''' <summary>
    ''' The button's Tag names the lock property to toggle; a left-click acts only on the grid's
    ''' selected rows.
    ''' </summary>
    Private Sub NoLocks_PreviewMouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs)
        Dim ButtonSender As Button = TryCast(sender, Button)
        Dim propertyName As String = ButtonSender.Tag
        Dim listShape As List(Of OpenXmlShape) = DataGridShapes.SelectedItems.Cast(Of OpenXmlShape).ToList
        SetNoLocksProperties(listShape, propertyName)
    End Sub
    ''' <summary>
    ''' A right-click acts on every shape of the cached slide.
    ''' </summary>
    Private Sub NoLocks_PreviewMouseRightButtonUp(sender As Object, e As Input.MouseButtonEventArgs)
        Dim ButtonSender As Button = TryCast(sender, Button)
        Dim propertyName As String = ButtonSender.Tag
        SetNoLocksProperties(mListShapes, propertyName)
    End Sub
    Private Sub SetNoLocksProperties(listShapes As List(Of OpenXmlShape), propertyName As String)
        ' Shapes whose property value is Nothing do not carry that lock, so they are left out of
        ' both the count and the change.
        Dim listSettableShapes As List(Of OpenXmlShape) = listShapes.Where(Function(sh) sh.GetType.GetProperty(propertyName).GetValue(sh) IsNot Nothing).ToList
        If listSettableShapes.Count = 0 Then
            Exit Sub
        End If
        ' CInt(True) is -1 in Visual Basic, so the sum is minus the number of locked shapes and
        ' Math.Abs turns it into that count; for example, three settable shapes with two locked
        ' give Abs(-2) = 2.
        Dim lockedCount As Integer = Math.Abs(listSettableShapes.Sum(Function(sh) CInt(sh.GetType.GetProperty(propertyName).GetValue(sh))))
        ' If any shape is unlocked, all of them are locked (2 < 3 above); only when all are locked
        ' are they all unlocked, so repeated clicks toggle the group as a whole.
        If lockedCount < listSettableShapes.Count Then
            For Each sh In listSettableShapes
                sh.GetType.GetProperty(propertyName).SetValue(sh, True)
            Next
        ElseIf lockedCount = listSettableShapes.Count Then
            For Each sh In listSettableShapes
                sh.GetType.GetProperty(propertyName).SetValue(sh, False)
            Next
        End If
    End Sub
    Private Sub RefreshSlide(Sel As Selection)
        Try
            ' Only the first slide of the selection's slide range is used.
            Dim selSlide As Slide = Sel.SlideRange(1)
            Try
                IO.File.Delete(mSlideTempFile)
            Catch ex As Exception
            End Try
            ' The user's clipboard is saved here and restored in Finally, even when the copy
            ' fails, because the slide copy goes through the clipboard.
            Dim clipboardData As IDataObject = Clipboard.GetDataObject
            Try
                mSlide = selSlide
                mSlideId = mSlide.SlideID
                mSlideTempFile = Path.Combine(ThisAddIn.TempFolder, "Slide" & GetRandomThings.GetRandomFileNameWithoutExtension & ".pptx")
                Using FI = File.Create(mSlideTempFile)
                    ' The copied slide arrives as a package stream and is written to disk so the
                    ' Open XML SDK can open it as a presentation.
                    Using MS = DirectCast(ClipboardManager.CopySlide(selSlide), MemoryStream)
                        Dim thumbBytes() As Byte = MS.ToArray
                        FI.Write(thumbBytes, 0, thumbBytes.Length)
                    End Using
                End Using
                ' Taken right after the copy, so it holds the slide package that ApplySlide puts
                ' back on the clipboard.
                mSlideDataObject = Clipboard.GetDataObject
                Using PPDocument = PresentationDocument.Open(mSlideTempFile, True)
                    If PPDocument.PresentationPart IsNot Nothing AndAlso PPDocument.PresentationPart.Presentation IsNot Nothing Then
                        ' The package holds the single copied slide, so its first slide part is
                        ' the one read.
                        Dim PPSlide As PML.Slide = PPDocument.PresentationPart.SlideParts.FirstOrDefault.Slide
                        mListShapes = New OpenXmlSlide(PPSlide)
                        mListShapesId = GetShapesID(PPSlide.CommonSlideData.ShapeTree)
                    End If
                End Using
                DataGridShapes.ItemsSource = mListShapes
                MessagePanel.SetMessage(My.Resources.MetroWindowShapeLockRefreshCompleted)
            Catch ex As Exception
                MessagePanel.SetMessage(ex.Message)
            Finally
                Clipboard.SetDataObject(clipboardData)
            End Try
        Catch ex As Exception
            ' Reached when the selection has no slide, such as an empty presentation, or is Nothing
            ' because no window of Pres is active.
            MessagePanel.SetMessage(My.Resources.ErrorNoSlidesOrReadOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors PowerPoint's shape selection in the grid by matching shape IDs; when the selection
    ''' has no shape range, the outer Catch ignores the error silently.
    ''' </summary>
    Private Sub RefreshShapeSelected(Sel As Selection)
        Try
            DataGridShapes.SelectedItems.Clear()
            Dim rng As ShapeRange = Sel.ShapeRange
            Try
                Dim listShapesID As List(Of Integer) = rng.ToList.Select(Function(sh) sh.Id).ToList
                Dim listShapesSelected As List(Of OpenXmlShape) = mListShapes.Where(Function(xmlShape) listShapesID.Contains(xmlShape.ID)).ToList
                For Each sh As OpenXmlShape In listShapesSelected
                    DataGridShapes.SelectedItems.Add(sh)
                Next
                ' Scrolls to the last matched shape so that the selection is visible in the grid.
                DataGridShapes.ScrollIntoView(listShapesSelected(listShapesSelected.Count - 1))
            Catch ex As Exception
                MessagePanel.SetMessage(ex.Message)
            End Try
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ApplySlide(sel As Selection, forced As Boolean)
        Try
            Dim curSlide As Slide = sel.SlideRange(1)

            Dim isSameSlide As Boolean = curSlide.SlideID = mSlideId
            ' Without forcing, the apply is refused when the selected slide differs from the
            ' cached one, because the paste replaces the cached slide.
            If forced OrElse isSameSlide Then
                Dim currentDataObject As IDataObject = Clipboard.GetDataObject
                Try
                    Clipboard.SetDataObject(mSlideDataObject)
                    Using PPDocument = PresentationDocument.Open(mSlideTempFile, True)
                        If PPDocument.PresentationPart IsNot Nothing AndAlso PPDocument.PresentationPart.Presentation IsNot Nothing Then
                            Dim PPSlide As PML.Slide = PPDocument.PresentationPart.SlideParts.FirstOrDefault.Slide
                            ' Replacing the slide's inner XML writes back every lock change made
                            ' in the grid, and disposing the document at End Using saves it into
                            ' the temporary file.
                            PPSlide.InnerXml = mListShapes.Xml
                        End If
                    End Using
                    Using fs = IO.File.OpenRead(mSlideTempFile)
                        Using MS = New MemoryStream
                            fs.CopyTo(MS)
                            ' SetData replaces the clipboard contents with only the edited package
                            ' under the slide format.
                            Clipboard.SetData(MDataObjectFromat, MS)
                        End Using
                    End Using
                    mSlideDataObject = Clipboard.GetDataObject
                    Dim slideIndex As Integer = curSlide.SlideIndex
                    ' Pasting at the current slide's index inserts the new slide there and moves
                    ' the current slide one place down.
                    curSlide = App.ActivePresentation.Slides.Paste(slideIndex)(1)
                    ' The cached slide is removed and the pasted one becomes the cached slide, so
                    ' a later apply without forcing targets the pasted slide.
                    mSlide.Delete()
                    mSlide = curSlide
                    mSlideId = mSlide.SlideID
                    ' Marks the pasted slide with a fixed tag name and value.
                    mSlide.Tags.Add("Fenvolix Tools", "Fenvolix Tools")
                Catch ex As Exception
                    MessagePanel.SetMessage(String.Format(My.Resources.MetroWindowShapeLockError, ex.Message))
                Finally
                    Clipboard.SetDataObject(currentDataObject)
                End Try
            Else
                MessagePanel.SetMessage(My.Resources.MetroWindowShapeLockApplyWarning)
            End If
        Catch ex As Exception
            MessagePanel.SetMessage(My.Resources.ErrorNoSlidesOrReadOnly)
        End Try
    End Sub

    Private Function GetShapesID(shapeTree As PML.ShapeTree)
        Try
            Dim shapesId As New List(Of Integer)
            For Each shape In shapeTree.Elements
                shapesId.Add(shape.LocalName)
            Next
            Return shapesId
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns the first active window of the presentation, or Nothing when no window is active or
    ''' the COM enumeration throws.
    ''' </summary>
    Private Function GetPresActiveWindow(pptPresentation As Presentation) As DocumentWindow
        Try
            For Each win As DocumentWindow In pptPresentation.Windows
                If win.Active Then
                    Return win
                End If
            Next
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

End Class
