' Lays out copies of the selected PowerPoint shape in a grid, with a live preview while the window
' is open. On load it captures the slide, the shape, its position and a clipboard copy of it.
' Count controls resize the collection of pasted copies, and spacing and angle controls move those
' copies. Count changes and horizontal-angle changes are only applied when a mouse or key is
' released, through the two refresh flags. Closing the window deletes every copy unless OK set the
' cancel flag to False.
Imports Fenvolix.Core
Imports Fenvolix.Core.Tools
Imports System.Windows
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports NetOffice.PowerPointApi
Imports System.ComponentModel

Partial Public Class CopyErrorDialogWindow
    Inherits MahApps.Metro.Controls.MetroWindow

    ''' <summary>
    ''' The number of grid cells along each axis, including the original shape, so 1 means no copies
    ''' along that axis.
    ''' </summary>
    Dim horizontialCopyCount As Integer = 1
    Dim verticalCopyCount As Integer = 1
    ''' <summary>
    ''' The distance between neighbouring cells, used with the angles in RefreshPositions to get
    ''' per-step offsets on the slide.
    ''' </summary>
    Dim horizonSpace As Single = 100
    Dim verticalSpace As Single = 100
    Dim horizonAngle As Single = 0
    Dim verticalAngle As Single = 0
    Dim xOffset As Integer = 0
    Dim yOffset As Integer = 0

    Dim selectedSlide As Slide
    Dim selectedShape As Shape
    Dim copiedShapes As Collection
    ''' <summary>
    ''' Starts as True, so closing the window by any route other than OK deletes the copies.
    ''' </summary>
    Dim cancel As Boolean = True
    ''' <summary>
    ''' Holds the data returned by ClipboardManager.CopyShape, which RefreshCopyCount puts back on
    ''' the clipboard if copying the selected shape fails.
    ''' </summary>
    Dim clipboardShape As Object
    ''' <summary>
    ''' The original shape's position at load, used as the grid's origin cell.
    ''' </summary>
    Dim startX As Single
    Dim startY As Single
    ''' <summary>
    ''' Set by value-change handlers and cleared in slider_PreviewMouseUp after the matching refresh
    ''' runs.
    ''' </summary>
    Dim NeedRefreshPosition As Boolean
    Dim NeedRefreshCopyCount As Boolean

    Private Sub MetroWindowCopySquare_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim ppApplication As NetOffice.PowerPointApi.Application = NetOffice.PowerPointApi.Application.GetActiveInstance()
        ' Starts a new undo entry before any copies are pasted.
        ppApplication.StartNewUndoEntry()

        selectedSlide = ppApplication.ActiveWindow.Selection.SlideRange(1)
        selectedShape = ppApplication.ActiveWindow.Selection.ShapeRange(1)
        copiedShapes = New Collection()
        clipboardShape = ClipboardManager.CopyShape(selectedShape)
        startX = selectedShape.Left
        startY = selectedShape.Top

    End Sub

    Private Sub MetroWindowCopySquare_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If cancel Then
            DeleteCollectionShapes()
        End If
    End Sub


    ''' <summary>
    ''' Runs pending work only when a mouse button or key is released, so a slider drag does not
    ''' paste or delete shapes on every step.
    ''' </summary>
    Private Sub slider_PreviewMouseUp() Handles sliderHorizonCount.PreviewMouseUp, sliderHorizonCount.PreviewKeyUp, sliderHorizonAngle.PreviewKeyUp, sliderHorizonAngle.PreviewMouseUp, sliderHorizonSpace.PreviewKeyUp, sliderHorizonSpace.PreviewMouseUp, sliderVerticalAngle.PreviewKeyUp, sliderVerticalAngle.PreviewMouseUp, sliderVerticalCount.PreviewKeyUp, sliderVerticalCount.PreviewMouseUp, sliderVerticalSpace.PreviewKeyUp, sliderVerticalSpace.PreviewMouseUp, numHorizonAngle.PreviewMouseUp, numHorizonCount.PreviewMouseUp, numHorizonSpace.PreviewMouseUp, numVerticalAngle.PreviewMouseUp, numVerticalCount.PreviewMouseUp, numVerticalSpace.PreviewMouseUp, numHorizonAngle.PreviewKeyUp, numHorizonCount.PreviewKeyUp, numHorizonSpace.PreviewKeyUp, numVerticalAngle.PreviewKeyUp, numVerticalCount.PreviewKeyUp, numVerticalSpace.PreviewKeyUp
        If NeedRefreshPosition Then
            RefreshPositions()
            NeedRefreshPosition = False
        End If

        If NeedRefreshCopyCount Then
            RefreshCopyCount()
            NeedRefreshCopyCount = False
        End If
    End Sub

    Private Sub numHorizonAngle_Change() Handles numHorizonAngle.ValueChanged, sliderHorizonAngle.ValueChanged
        horizonAngle = sliderHorizonAngle.Value
        NeedRefreshPosition = True
    End Sub

    Private Sub numHorizonCount_Change() Handles numHorizonCount.ValueChanged, sliderHorizonCount.ValueChanged
        ' Reads the slider's value for both the slider and the numeric control, and marks a
        ' rebuild only when the count actually changed.
        If Not sliderHorizonCount.Value.Equals(horizontialCopyCount) Then
            horizontialCopyCount = sliderHorizonCount.Value
            NeedRefreshCopyCount = True
        End If
    End Sub

    Private Sub numVerticalCount_Change() Handles numVerticalCount.ValueChanged, sliderVerticalCount.ValueChanged
        If Not sliderVerticalCount.Value.Equals(verticalCopyCount) Then
            verticalCopyCount = sliderVerticalCount.Value
            NeedRefreshCopyCount = True
        End If
    End Sub

    Private Sub numVerticalAngle_Change() Handles numVerticalAngle.ValueChanged, sliderVerticalAngle.ValueChanged
        verticalAngle = sliderVerticalAngle.Value
        NeedRefreshPosition = True
        ' Unlike the horizontal angle, the vertical angle and both spacings also reposition at
        ' once, not only on release.
        RefreshPositions()
    End Sub

    Private Sub numHorizonSpace_Change() Handles numHorizonSpace.ValueChanged, sliderHorizonSpace.ValueChanged
        horizonSpace = sliderHorizonSpace.Value
        NeedRefreshPosition = True
        RefreshPositions()
    End Sub

    Private Sub numVerticalSpace_Change() Handles numVerticalSpace.ValueChanged, sliderVerticalSpace.ValueChanged
        verticalSpace = sliderVerticalSpace.Value
        NeedRefreshPosition = True
        RefreshPositions()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As Windows.RoutedEventArgs) Handles btnOK.Click
        cancel = False
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As Windows.RoutedEventArgs) Handles btnCancel.Click
        cancel = True
        Me.Close()
    End Sub

    Private Sub DeleteCollectionShapes()

        On Error Resume Next
        If (copiedShapes.Count = 0) Then Exit Sub

        Dim tempShape As Shape
        ' Walks backwards so removing item i leaves the lower indexes valid; On Error Resume Next
        ' lets the loop continue past a shape that cannot be deleted.
        For i As Integer = copiedShapes.Count To 1 Step -1
            tempShape = copiedShapes.Item(i)
            copiedShapes.Remove(i)
            tempShape.Delete()
        Next

        On Error GoTo 0

    End Sub

    Private Sub RefreshCopyCount()

        Try

            ' The original occupies cell 0, so a 3 by 2 grid needs 3 * 2 - 1 = 5 copies.
            Dim newCount As Integer = horizontialCopyCount * verticalCopyCount - 1

            Try 'selection may have changed
                clipboardShape = ClipboardManager.CopyShape(selectedShape)
            Catch ex As Exception
                ' If copying fails, the saved data is put back on the clipboard and pasted as a
                ' new original at the start position.
                System.Windows.Clipboard.Clear()
                System.Windows.Clipboard.SetDataObject(clipboardShape)
                selectedShape = selectedSlide.Shapes.Paste()(1)
                selectedShape.Left = startX
                selectedShape.Top = startY
            End Try

            Dim tempShape As Shape
            ' Pastes only the missing copies or deletes only the surplus from the end, so existing
            ' copies keep their indexes.
            If newCount > copiedShapes.Count Then
                'Paste new copies and add to collection
                For i As Integer = copiedShapes.Count + 1 To newCount
                    tempShape = selectedSlide.Shapes.Paste()(1)
                    copiedShapes.Add(tempShape)
                Next
            ElseIf newCount < copiedShapes.Count Then

                'copy less shapes
                For i As Integer = copiedShapes.Count To newCount + 1 Step -1
                    tempShape = copiedShapes.Item(i)
                    copiedShapes.Remove(i)
                    tempShape.Delete()
                Next

            End If

            RefreshPositions()

        Catch ex As Exception
            ' Any failure while rebuilding is reported as having no shape selected.
            NoSelectedShape(ex)
        End Try

    End Sub

    Public Sub RefreshPositions()

        Try

            Dim offsetX As Single
            Dim offsetY As Single
            Dim offsetX_V As Single
            Dim offsetY_V As Single
            Dim tempShape As Shape
            ' Pi, used to turn degree angles into radians.
            Dim pi As Double = 4 * Math.Atan(1)

            ' One horizontal step moves by (space·cos, space·sin) and one vertical step by
            ' (space·sin, space·cos), so at 0° the grid is axis-aligned: steps of (100, 0) and (0,
            ' 100).
            offsetX = horizonSpace * Math.Cos(horizonAngle / 180.0F * pi)
            offsetY = horizonSpace * Math.Sin(horizonAngle / 180.0F * pi)
            offsetX_V = verticalSpace * Math.Sin(verticalAngle / 180.0F * pi)
            offsetY_V = verticalSpace * Math.Cos(verticalAngle / 180.0F * pi)

            For i As Integer = 1 To copiedShapes.Count
                tempShape = copiedShapes.Item(i)

                ' Copy i sits at column i Mod h and row floor(i / h); with h = 3, copy 4 gives
                ' column 1, row 1, which is startX + 100 and startY + 100 at the defaults.
                Dim x As Integer = i Mod horizontialCopyCount
                Dim y As Integer = Int(i / horizontialCopyCount)

                tempShape.Left = startX + x * offsetX + y * offsetX_V
                tempShape.Top = startY + x * offsetY + y * offsetY_V

            Next

        Catch ex As Exception

        End Try

    End Sub

    Private Async Sub NoSelectedShape(ex As Exception)

        ' Shows a MahApps dialog reporting that no shape is selected.
        Me.ShowMessageAsync("没有选中任何图形", "请检查是否有图形被选择")

    End Sub

End Class
