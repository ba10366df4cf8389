''' <summary>
''' Keeps an observable list of adjustment-handle entries that mirrors the adjustments of the
''' current PowerPoint shape selection, using one shared shape range and one shared list instance.
''' The static Reset stores a new shape range, clears the list and, when the range is not Nothing,
''' fills it through AddItems from the first shape's adjustments, but only if every shape has the
''' same AutoShapeType. SetAdjustmentValue then writes one value to the same adjustment index on
''' each shape in the range. Reset needs an instance to exist first, because it works on the list
''' that the constructor stores.
''' </summary>
Public Class Adjustments
    Inherits ObjectModel.ObservableCollection(Of Adjustment)

    Private Shared _shapes As NetOffice.PowerPointApi.ShapeRange
    Private Shared _list As Adjustments

    Public Sub new()
        ' The most recently constructed instance becomes the list that Reset clears and refills.
        _list = Me
    End Sub

    Public Sub SetAdjustmentValue(value As Single, id As Integer)
        If _shapes.Count > 0 Then
            ' Save the current setting in case its invalid
            Dim current As Single
            For Each s As NetOffice.PowerPointApi.Shape In _shapes
                ' Adjustment indexes are 1-based, so shapes with fewer than id adjustments are
                ' skipped.
                If s.Adjustments.Count >= id Then
                    current = s.Adjustments(id)
                    Try
                        s.Adjustments(id) = value
                    Catch exc As Exception
                        ' If PowerPoint rejects the new value, the saved value is written back to
                        ' that shape.
                        s.Adjustments(id) = current
                    End Try
                End If
            Next
        End If
    End Sub

    Public Overloads Shared Sub Reset(shapes As NetOffice.PowerPointApi.ShapeRange)
        _list.Clear()
        _shapes = shapes
        ' A Nothing range leaves the list empty.
        If _shapes Is Nothing Then Exit Sub
        _list.AddItems()
    End Sub

    Private Sub AddItems()
        If _shapes.Count > 0 Then
            Dim addValues As Boolean = True
            Dim autoShapeType As NetOffice.OfficeApi.Enums.MsoShapeType = _shapes(1).AutoShapeType
            For Each s As NetOffice.PowerPointApi.Shape In _shapes
                ' One mismatch, such as a rectangle selected with an oval, leaves the list empty.
                If autoShapeType <> s.AutoShapeType Then
                    addValues = False
                    Exit For
                End If
            Next
            If addValues Then
                Dim first As NetOffice.PowerPointApi.Shape = _shapes(1)
                Try
                    For i As Integer = 1 To first.Adjustments.Count
                        _list.Add(New Adjustment(Me, first.Adjustments, i))
                    Next
                Catch ex As Exception
                    ' A failure partway through drops any entries already added, so the list is
                    ' never partial.
                    _list.Clear()
                End Try
            Else
                _list.Clear()
            End If
        End If
    End Sub
End Class
