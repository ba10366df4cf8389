' Lays out copies of the selected PowerPoint shape evenly around a circle centred on that shape,
' and updates them live as the user changes count, start angle, arc, radius, direction and
' rotation mode. On load the window captures the slide, the shape, a clipboard copy of it and its
' centre point. The copy-count handler pastes or deletes copies held in copiedShapes, and the
' other handlers store a setting and call RefreshPositions to place every copy. copyCount must
' equal the number of items in copiedShapes, because RefreshPositions and DeleteCollectionShape
' index the collection from 1 to copyCount.
Imports MahApps.Metro.Controls
Imports NetOffice.PowerPointApi
Imports System.ComponentModel
Imports System.Windows

Partial Public Class CopyCircleWindow
    Inherits MetroWindow

    Private copyCount As Integer = 0
    Private startAngle As Single = 0
    Private totalAngle As Single = 360
    Private clockwise As Boolean = True
    Private rotateShape As RotateShapeType = RotateShapeType.NoRotate
    Private radius As Integer = 100
    Private rotateShapeDegree As Single = 0
    Private addAutoRotation As Boolean = False
    Private selectedSlide As Slide
    Private selectedShape As Shape
    Private copiedShapes As Collection
    ''' <summary>
    ''' Starts True, so any close other than through OK deletes the copies.
    ''' </summary>
    Private cancel As Boolean = True
    Private clipboardShape As [Object]
    ''' <summary>
    ''' Centre of the original shape, fixed at load; every copy is placed around this point.
    ''' </summary>
    Private midX As Single
    Private midY As Single
    ''' <summary>
    ''' Set by radius and angle changes and cleared by the key-up handler after one more
    ''' RefreshPositions.
    ''' </summary>
    Private NeedRefreshPosition As Boolean
    Private NeedRefreshCopyCount As Boolean
    Enum RotateShapeType
        NoRotate = 1
        AutomaticRotate = 2
        ZeroDegreeRotate = 3
    End Enum
    Private Sub MetroWindowCopyCircle_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' A new undo entry is started before any copies are pasted.
        Dim pptApplication As NetOffice.PowerPointApi.Application = NetOffice.PowerPointApi.Application.GetActiveInstance()
        pptApplication.StartNewUndoEntry()
        ' Uses the first selected slide and shape, so a shape must be selected when the window
        ' opens.
        selectedSlide = pptApplication.ActiveWindow.Selection.SlideRange(1)
        selectedShape = pptApplication.ActiveWindow.Selection.ShapeRange(1)
        copiedShapes = New Collection()
        clipboardShape = ClipboardManager.CopyShape(selectedShape)
        ' Example: Left 100 and Width 50 give midX 125.
        midX = selectedShape.Left + selectedShape.Width / 2
        midY = selectedShape.Top + selectedShape.Height / 2
    End Sub
    Private Sub MetroWindowCopyCircle_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If cancel Then
            DeleteCollectionShape()
        End If
    End Sub
    Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs) Handles BtnOk.Click
        Me.cancel = False
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs) Handles BtnCancel.Click
        Me.cancel = True
        Me.Close()
    End Sub
    Sub slider_PreviewMouseUp() Handles NumRadius.PreviewKeyUp, NumStartAngle.PreviewKeyUp, NumTotalAngle.PreviewKeyUp
        If (NeedRefreshPosition) Then
            RefreshPositions()
            NeedRefreshPosition = False
        End If
    End Sub
    Sub sliderCopyCount_PreviewMouseUp() Handles NumCopyCount.PreviewMouseUp, NumCopyCount.PreviewKeyUp, SliderCopyCount.PreviewMouseUp
        Dim copiedShape As Shape
        Try
            Try
                ' Re-copies the original so the following Paste calls produce copies of it. If
                ' that fails, the saved clipboard data is pasted back as the new original and
                ' recentred on midX and midY.
                clipboardShape = ClipboardManager.CopyShape(selectedShape)
            Catch ex As Exception
                System.Windows.Clipboard.Clear()
                System.Windows.Clipboard.SetDataObject(clipboardShape)
                selectedShape = selectedSlide.Shapes.Paste()(1)
                selectedShape.Left = midX - selectedShape.Width / 2
                selectedShape.Top = midY - selectedShape.Height / 2

            End Try


            ' Growing from 3 to 5 pastes copies 4 and 5 and appends them, keeping collection order
            ' equal to placement order.
            If SliderCopyCount.Value > copyCount Then
                For j As Integer = copyCount + 1 To SliderCopyCount.Value
                    copiedShape = selectedSlide.Shapes.Paste()(1)
                    copiedShapes.Add(copiedShape)
                Next
                copyCount = SliderCopyCount.Value
                RefreshPositions()
            ElseIf SliderCopyCount.Value < copyCount Then
                ' Shrinking runs from the highest index down, so removing an item never shifts the
                ' index of one still to be removed; 5 to 3 removes items 5 and then 4.
                For j As Integer = copyCount To SliderCopyCount.Value + 1 Step -1
                    copiedShape = copiedShapes.Item(j)
                    copiedShapes.Remove(j)
                    copiedShape.Delete()
                Next
                copyCount = SliderCopyCount.Value
                RefreshPositions()
            End If
        Catch ex As Exception
            ShowCopyError(ex)
        End Try
    End Sub
    Private Sub numStartAngle_Change() Handles NumStartAngle.ValueChanged, SliderStartAngle.ValueChanged
        ' Both the numeric box and the slider fire this, but the value is always read from the
        ' slider.
        startAngle = SliderStartAngle.Value
        NeedRefreshPosition = True
        RefreshPositions()
    End Sub
    Private Sub numTotalAngle_Change() Handles NumTotalAngle.ValueChanged, SliderTotalAngle.ValueChanged
        totalAngle = SliderTotalAngle.Value
        NeedRefreshPosition = True
        RefreshPositions()
    End Sub
    Private Sub optAutoRotate_Checked(sender As Object, e As RoutedEventArgs) Handles OptAutoRotate.Checked
        rotateShape = RotateShapeType.AutomaticRotate
        RefreshPositions()
        RefreshPositions()
    End Sub
    Private Sub optClockwise_Checked(sender As Object, e As RoutedEventArgs) Handles OptClockwise.Checked
        clockwise = True
        RefreshPositions()
        RefreshPositions()

    End Sub
    Private Sub optCounterClockwise_Checked(sender As Object, e As RoutedEventArgs) Handles OptCounterClockwise.Checked
        clockwise = False
        RefreshPositions()
        RefreshPositions()
    End Sub
    Private Sub optNoRotate_Checked(sender As Object, e As RoutedEventArgs) Handles OptNoRotate.Checked
        rotateShape = RotateShapeType.NoRotate
        RefreshPositions()
        RefreshPositions()
    End Sub
    Private Sub optZeroDegree_Checked(sender As Object, e As RoutedEventArgs) Handles OptZeroDegree.Checked
        rotateShape = RotateShapeType.ZeroDegreeRotate
        RefreshPositions()
    End Sub
    Private Sub numRadius_Change() Handles NumRadius.ValueChanged, SliderRadius.ValueChanged
        radius = SliderRadius.Value
        NeedRefreshPosition = True
        RefreshPositions()
    End Sub
    Private Sub numZeroDegree_ValueChanged() Handles NumZeroDegree.ValueChanged
        rotateShapeDegree = NumZeroDegree.Value
        RefreshPositions()
    End Sub
    Private Sub CheckBoxAddAutoRotation_Checked() Handles CheckBoxAddAutoRotation.Checked, CheckBoxAddAutoRotation.Unchecked
        addAutoRotation = CheckBoxAddAutoRotation.IsChecked
        RefreshPositions()
    End Sub
    ''' <summary>
    ''' The step is totalAngle divided by copyCount; 360 with 4 copies puts them at start, start+90,
    ''' start+180 and start+270, negated when counter-clockwise. With zero copies the loop does not
    ''' run.
    ''' </summary>
    Sub RefreshPositions()
        Try
            Dim copiedShape As Shape
            Dim angle As Single, currentAngle As Single
            Dim pi As Double = 4 * Math.Atan(1)
            angle = totalAngle / copyCount
            For j As Integer = 1 To copyCount
                copiedShape = copiedShapes.Item(j)
                If clockwise Then
                    currentAngle = startAngle + ((j - 1) * angle)
                Else
                    currentAngle = startAngle - ((j - 1) * angle)
                End If
                ' At 0 degrees the copy sits radius points left of the centre, and at 90 degrees
                ' radius points above it, because cosine is subtracted from X and sine from Y.
                ' Half the copy's size is subtracted so its centre lands on the circle.
                copiedShape.Left = midX - Math.Cos(currentAngle / 180 * pi) * radius - copiedShape.Width / 2
                copiedShape.Top = midY - Math.Sin(currentAngle / 180 * pi) * radius - copiedShape.Height / 2
                If rotateShape = RotateShapeType.NoRotate Then
                    ' Every copy keeps the original shape's rotation.
                    copiedShape.Rotation = selectedShape.Rotation
                ElseIf rotateShape = RotateShapeType.AutomaticRotate Then
                    ' At 0 degrees, where the copy is left of the centre, this gives rotation -90.
                    copiedShape.Rotation = currentAngle - 90
                ElseIf addAutoRotation Then
                    ' Zero-degree mode with auto rotation adds the user's offset to the automatic
                    ' angle; without it every copy gets the same fixed rotation.
                    copiedShape.Rotation = currentAngle - 90 + rotateShapeDegree
                Else
                    copiedShape.Rotation = rotateShapeDegree
                End If
            Next
        Catch exc As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Deletes copies from last to first for the same index reason as shrinking. On Error Resume
    ''' Next lets the loop continue past a copy that can no longer be deleted, and a non-zero
    ''' copyCount converts to True.
    ''' </summary>
    Private Sub DeleteCollectionShape()
        Dim copiedShape As Shape
        On Error Resume Next
        If (copyCount) Then
            For shapePos As Integer = copyCount To 1 Step -1
                copiedShape = copiedShapes.Item(shapePos)
                copiedShapes.Remove(shapePos)
                copiedShape.Delete()
            Next
        End If
        On Error GoTo 0
    End Sub
End Class
