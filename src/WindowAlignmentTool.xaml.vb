' Backs a floating WPF tool window that acts on the active PowerPoint window's current selection.
' Its buttons align, distribute, restack, resize, merge and select shapes. Each shape-changing
' handler reads App.ActiveWindow.Selection.ShapeRange, does its work and then calls win.Activate
' so focus goes back to the slide. A toggle chooses between aligning to the slide and aligning to
' the other shapes. The toggle's Checked and Unchecked handlers share the IsChecked and
' IsApplicationChecked fields with the Activated handler, which keeps the user's last choice apart
' from changes the code makes.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Shapes
Public Class AlignmentToolWindow

    ''' <summary>
    ''' Bound once, when the window is created, to the PowerPoint instance that is already running;
    ''' every handler goes through it.
    ''' </summary>
    Dim App As NetOffice.PowerPointApi.Application = NetOffice.PowerPointApi.Application.GetActiveInstance
    Dim app_Sec As String = "QuickAlignment"
    ''' <summary>
    ''' Holds the user's last toggle choice, so it can be restored when the window is activated with
    ''' more than one shape selected.
    ''' </summary>
    Dim IsChecked As Boolean = False
    ''' <summary>
    ''' Set to True only while the Activated handler changes the toggle, so that the Checked and
    ''' Unchecked handlers do not save that change as the user's choice.
    ''' </summary>
    Dim IsApplicationChecked As Boolean

    Private _textBoxButtonCmd As ICommand
    Public ReadOnly Property TextBoxButtonCmd() As ICommand
        Get
            ' Created on first read, and the same instance is returned after that.
            If _textBoxButtonCmd Is Nothing Then
                _textBoxButtonCmd = New TextBoxQuickSelectButtonCmd()
            End If
            Return _textBoxButtonCmd
        End Get
    End Property


    Private Sub ButtonAlign_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles ButtonLeft.Click, ButtonTop.Click, ButtonMiddle.Click, ButtonCenter.Click, ButtonBottom.Click, ButtonRight.Click
        Try
            ' Makes this action its own undo step; the same pattern is used in the other editing
            ' handlers.
            App.StartNewUndoEntry()
            Dim but As Button = sender
            ' The button's Tag holds the align command as an integer. The toggle state becomes the
            ' relative-to argument, and checked means the slide, as its icon shows. Any exception,
            ' for example when no shapes are selected, ends the handler with no change.
            App.ActiveWindow.Selection.ShapeRange.Align(CInt(but.Tag), ToggleButtonShapesOrSlide.IsChecked)
            App.ActiveWindow.Activate()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ButtonHV_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles ButtonHorizontal.Click, ButtonVertical.Click
        Try
            App.StartNewUndoEntry()
            Dim but As Button = sender
            ' Same as the align handler, but the Tag holds a distribute direction.
            App.ActiveWindow.Selection.ShapeRange.Distribute(CInt(but.Tag), ToggleButtonShapesOrSlide.IsChecked)
            App.ActiveWindow.Activate()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ButtonMoveTop_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles ButtonMoveTop.Click
        Try
            App.StartNewUndoEntry()
            Dim sr As NetOffice.PowerPointApi.ShapeRange = App.ActiveWindow.Selection.ShapeRange
            ' Each shape is brought forward in range order, so the last shape in the range ends up
            ' on top of the others.
            For Each shp In sr
                shp.ZOrder(NetOffice.OfficeApi.Enums.MsoZOrderCmd.msoBringToFront)
            Next
            App.ActiveWindow.Activate()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ButtonMoveBottom_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles ButtonMoveBottom.Click
        Try
            App.StartNewUndoEntry()
            Dim sr As NetOffice.PowerPointApi.ShapeRange = App.ActiveWindow.Selection.ShapeRange
            ' Each shape is sent back in range order, so the last shape in the range ends up
            ' lowest.
            For Each shp In sr
                shp.ZOrder(NetOffice.OfficeApi.Enums.MsoZOrderCmd.msoSendToBack)
            Next
            App.ActiveWindow.Activate()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ButtonHeight_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles ButtonHeight.Click
        Try
            App.StartNewUndoEntry()
            Dim win As NetOffice.PowerPointApi.DocumentWindow = App.ActiveWindow
            Dim shpr As NetOffice.PowerPointApi.ShapeRange = win.Selection.ShapeRange
            ' The reference is the last item in the range. For heights 10, 20 and 40 where the 40
            ' comes last, every shape becomes 40 high.
            Dim shp As NetOffice.PowerPointApi.Shape = shpr.Item(shpr.Count)
            Dim referenceHeight As Single = shp.Height
            For Each shape In win.Selection.ShapeRange
                shape.Height = referenceHeight
            Next
            win.Activate()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ButtonWidth_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles ButtonWidth.Click
        Try
            App.StartNewUndoEntry()
            Dim win As NetOffice.PowerPointApi.DocumentWindow = App.ActiveWindow
            Dim shpr As NetOffice.PowerPointApi.ShapeRange = win.Selection.ShapeRange
            ' The reference is the last item of the range, as in the height handler.
            Dim shp As NetOffice.PowerPointApi.Shape = shpr.Item(shpr.Count)
            Dim referenceWidth As Single = shp.Width
            For Each shape In win.Selection.ShapeRange
                shape.Width = referenceWidth
            Next
            win.Activate()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ButtonSize_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles ButtonSize.Click
        Try
            App.StartNewUndoEntry()
            Dim win As NetOffice.PowerPointApi.DocumentWindow = App.ActiveWindow
            Dim shpr As NetOffice.PowerPointApi.ShapeRange = win.Selection.ShapeRange
            Dim shp As NetOffice.PowerPointApi.Shape = shpr.Item(shpr.Count)
            Dim h, w As Single
            h = shp.Height
            w = shp.Width
            For Each shape In win.Selection.ShapeRange
                ' With the aspect ratio locked, setting Width would also rescale Height, and the
                ' next line would then change Width again. Unlocking first lets both values hold
                ' exactly.
                shape.LockAspectRatio = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
                shape.Width = w
                shape.Height = h
            Next
            win.Activate()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SelectShapes(ByVal Shapes As NetOffice.PowerPointApi.ShapeRange)
        Dim settingKey As String = "QuickSelectString"
        Dim qs_str As String = TextBoxQuickSelect.Text
        ' Empty text selects nothing and saves nothing.
        If qs_str <> "" Then
            ' Stores the pattern under this window's settings section, so the last pattern typed
            ' is saved.
            SaveSetting("Fenvolix Tools", app_Sec, settingKey, qs_str)
            For Each sh In Shapes
                ' Both sides are lowercased, so the VB Like match ignores case; for example,
                ' "title*" matches "Title 1". msoFalse adds each match to the selection instead of
                ' replacing it.
                If LCase(sh.Name) Like LCase(qs_str) Then sh.Select(NetOffice.OfficeApi.Enums.MsoTriState.msoFalse)
            Next
        End If
    End Sub


    Private Sub MetroWindowAlignmentTool_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            Dim win As NetOffice.PowerPointApi.DocumentWindow = App.ActiveWindow
            Dim shapes As NetOffice.PowerPointApi.ShapeRange = win.Selection.ShapeRange
            IsApplicationChecked = True
            ' A single shape cannot be aligned to other shapes, so slide mode is forced. Otherwise
            ' the user's last choice comes back.
            If shapes.Count = 1 Then
                ToggleButtonShapesOrSlide.IsChecked = True
            Else
                ToggleButtonShapesOrSlide.IsChecked = IsChecked
            End If
            IsApplicationChecked = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MetroWindowAlignmentTool_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Val reads the leading number of the version string, for example "16.0" gives 16. Below
        ' 15, the merge panel is hidden.
        Dim ver As Double = Val(App.Version)
        If ver < 15 Then Me.PanelMergeShapes.Visibility = System.Windows.Visibility.Collapsed
    End Sub

    Private Sub MetroWindowQuickAlignment_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Clears the ribbon's pressed state and asks the ribbon to redraw that button.
        ThisAddIn.ToggleButtonAlignmentToolPressed = False
        ThisAddIn.RibbonUI.InvalidateControl("RibbonButtonAlignmentTool")
    End Sub

    Private Sub TextBoxQuickSelect_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxQuickSelect.KeyUp
        If e.Key = Key.Enter Then
            Try
                Dim win As NetOffice.PowerPointApi.DocumentWindow = App.ActiveWindow
                Try
                    ' With shapes selected, the selection is cleared and then only the matches
                    ' among those shapes are reselected, which narrows the selection.
                    Dim shapes As NetOffice.PowerPointApi.ShapeRange = win.Selection.ShapeRange
                    win.Selection.Unselect()
                    SelectShapes(shapes)
                Catch ex As Exception
                    ' Reached when the selection has no shape range. The search then covers every
                    ' shape on the first selected slide.
                    Dim sld As NetOffice.PowerPointApi.Slide = win.Selection.SlideRange.Item(1)
                    SelectShapes(sld.Shapes.Range)
                End Try
                win.Activate()
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub ToggleButtonShapesOrSlide_Checked(sender As Object, e As RoutedEventArgs) Handles ToggleButtonShapesOrSlide.Checked
        Dim toggle As Primitives.ToggleButton = TryCast(sender, Primitives.ToggleButton)
        Dim rect As Rectangle = TryCast(toggle.Content, Shapes.Rectangle)
        Dim ib As ImageBrush = TryCast(rect.Fill, ImageBrush)
        ' Swaps the toggle's icon and tooltip to show slide mode.
        Dim imgs As ImageSource = New BitmapImage(New Uri("pack://application:,,,/Fenvolix.Tools;component/Resources/AlignTools/AlignTools.Slides.png"))
        ib.ImageSource = imgs
        toggle.ToolTip = My.Resources.MetroWindowAlignmentToolSlide
        ' Records the user's choice only when the change did not come from the Activated handler.
        If IsApplicationChecked = False Then IsChecked = True
    End Sub

    Private Sub ToggleButtonShapesOrSlide_Unchecked(sender As Object, e As RoutedEventArgs) Handles ToggleButtonShapesOrSlide.Unchecked
        Dim toggle As Primitives.ToggleButton = TryCast(sender, Primitives.ToggleButton)
        Dim rect As Rectangle = TryCast(toggle.Content, Shapes.Rectangle)
        Dim ib As ImageBrush = TryCast(rect.Fill, ImageBrush)
        Dim imgs As ImageSource = New BitmapImage(New Uri("pack://application:,,,/Fenvolix.Tools;component/Resources/AlignTools/AlignTools.Objects.png"))
        ib.ImageSource = imgs
        toggle.ToolTip = My.Resources.MetroWindowAlignmentToolShapes
        ' Mirrors the Checked handler for shape mode.
        If IsApplicationChecked = False Then IsChecked = False
    End Sub

    Private Sub CombineShapes_Click(sender As Object, e As RoutedEventArgs) Handles ButtonUnion.Click, ButtonSubtract.Click, ButtonIntersest.Click, ButtonFragment.Click, ButtonCombine.Click
        Try
            Dim btn As Button = DirectCast(sender, Button)
            Dim win As NetOffice.PowerPointApi.DocumentWindow = App.ActiveWindow
            Dim sr As NetOffice.PowerPointApi.ShapeRange = win.Selection.ShapeRange
            ' The Tag holds the name of an MsoMergeCmd member, which is parsed into its value. The
            ' first shape in the range is passed as the primary shape of the merge.
            sr.MergeShapes(CInt([Enum].Parse(GetType(NetOffice.OfficeApi.Enums.MsoMergeCmd), btn.Tag)), sr.Item(1))
            win.Activate()
        Catch ex As Exception

        End Try
    End Sub
End Class
