' Keeps an adjustments editor in step with the PowerPoint selection and resets shape adjustments
' to the defaults of each shape's type. The application is hooked for events on initialization.
' Each selection change, and each activation of the window, pushes the selected shape range into
' the editor, or Nothing when no shapes are selected. On close, the event source is released and a
' ribbon toggle is switched off and redrawn.
Imports System.Windows
Imports NetOffice
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

Public Class AdjustmentEditorWindow

#Region "Initialized/Activated/Closed"

    ''' <summary>
    ''' Declared WithEvents so that its selection-change event drives the editor; setting it to
    ''' Nothing on close unhooks the event.
    ''' </summary>
    Private WithEvents App_Host As NetOffice.PowerPointApi.Application

    Private Sub MetroWindowAdjustmentEditor_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        App_Host_WindowSelectionChange(App_Host.ActiveWindow.Selection)
    End Sub

    Private Sub MetroWindowAdjustmentEditor_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        App_Host = Nothing
        ThisAddIn.ToggleButtonAdjustmentsEditorPressed = False
        ThisAddIn.RibbonUI.InvalidateControl("RibbonButtonAdjustmentsEditor")
    End Sub

    Private Sub MetroWindowAdjustmentEditor_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        App_Host = NetOffice.PowerPointApi.Application.GetActiveInstance
        App_Host_WindowSelectionChange(App_Host.ActiveWindow.Selection)
    End Sub

#End Region

#Region "调整项重置/刷新"

    ''' <summary>
    ''' Reading ShapeRange throws when the selection holds no shapes, so the catch hands Nothing to
    ''' the editor.
    ''' </summary>
    Private Sub App_Host_WindowSelectionChange(Sel As Selection) Handles App_Host.WindowSelectionChangeEvent
        Try
            RefreshAdjustments(Sel.ShapeRange)
        Catch ex As Exception
            RefreshAdjustments(Nothing)
        End Try
    End Sub

    Private Sub RefreshAdjustments(targetShapes As ShapeRange)
        AdjustmentsEditor.Shapes = targetShapes
    End Sub

    ''' <summary>
    ''' For a single autoshape type, a temporary shape of that type is drawn, its default values are
    ''' copied across by index, and it is then deleted. For mixed types, connectors are rerouted and
    ''' other shapes get a first adjustment of 0.5.
    ''' </summary>
    Private Sub ResetAdjustments(ByVal targetShapes As ShapeRange)
        For Each sp As Shape In targetShapes
            Dim shapeType As MsoAutoShapeType = sp.AutoShapeType
            Dim shapeAdjustments As NetOffice.PowerPointApi.Adjustments = sp.Adjustments

            If shapeType <> MsoAutoShapeType.msoShapeMixed Then
                Dim i As Integer
                Dim defaultShape As Shape = sp.Parent.Shapes _
                        .AddShape(shapeType, 0, 0, 0, 0)
                Dim defaultAdjustments As NetOffice.PowerPointApi.Adjustments = defaultShape.Adjustments

                For i = 1 To shapeAdjustments.Count
                    shapeAdjustments.Item(i) = defaultAdjustments.Item(i)
                Next i

                defaultShape.Delete()

            Else
                ' From here to the end of the method, errors are ignored.
                On Error Resume Next

                If sp.Connector = MsoTriState.msoTrue Then
                    sp.RerouteConnections()
                Else
                    sp.Adjustments.Item(1) = 0.5
                End If
            End If

        Next

        ' Pushes the range again so the editor shows the reset values.
        RefreshAdjustments(targetShapes)
    End Sub

    Private Sub ButtonResetAdjustments_Click(sender As Object, e As EventArgs) Handles ButtonResetAdjustments.Click

        Try
            ' Errors, such as having nothing selected, are ignored.
            ResetAdjustments(App_Host.ActiveWindow.Selection.ShapeRange)
            App_Host_WindowSelectionChange(App_Host.ActiveWindow.Selection)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Close()
    End Sub

#End Region

End Class
