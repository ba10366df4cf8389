Imports System.Windows
Imports System.Windows.Threading
Imports NetOffice.PowerPointApi

''' <summary>
''' The ribbon's colour picker: picks the screen colour under the cursor and applies it to the
''' selected shapes' fill, line or text, or copies it to the clipboard.
''' </summary>
Public Class ColorPickerWindow

    ''' <summary>
    ''' Each tick samples the pixel under the cursor, and whether the timer is enabled is the
    ''' window's picking state, which WindowProc and ButtonPick_Click read.
    ''' </summary>
    Private WithEvents PickTimer As New DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(50)}
    Private PickedColor As Media.Color = Media.Colors.White
    ' Esc stops picking, so the pointer stays on the chosen colour instead of moving to Stop.
    Private EscHotKey As GlobalHotkeys
    Private Const HOTKEY_ID_ESC = 100

    Private Sub MetroWindowColorPicker_SourceInitialized(sender As Object, e As EventArgs) Handles Me.SourceInitialized
        ' SourceInitialized comes once the window's handle exists; the hook routes WM_HOTKEY,
        ' which is sent to that handle, into WindowProc.
        EscHotKey = New GlobalHotkeys(Me)
        Interop.HwndSource.FromHwnd(New Interop.WindowInteropHelper(Me).Handle).AddHook(AddressOf WindowProc)
    End Sub

    Private Function WindowProc(hwnd As IntPtr, msg As Integer, wParam As IntPtr, lParam As IntPtr, ByRef handled As Boolean) As IntPtr
        ' A hot key pressed while picking acts exactly like pressing Stop; handled = True keeps
        ' the message from going on to other handlers.
        If msg = GlobalHotkeys.WM_HOTKEY AndAlso PickTimer.IsEnabled Then
            ButtonPick_Click(ButtonPick, Nothing)
            handled = True
        End If
        Return IntPtr.Zero
    End Function

    Private Sub ButtonPick_Click(sender As Object, e As RoutedEventArgs) Handles ButtonPick.Click
        If PickTimer.IsEnabled Then
            PickTimer.Stop()
            EscHotKey.UnregisterGlobalHotKey()
            ButtonPick.Content = My.Resources.MetroWindowColorPickerPick
        Else
            PickTimer.Start()
            EscHotKey.RegisterGlobalHotKey(Forms.Keys.Escape, GlobalHotkeys.MOD_NONE, HOTKEY_ID_ESC)
            ButtonPick.Content = My.Resources.MetroWindowColorPickerStop
        End If
    End Sub

    Private Sub PickTimer_Tick(sender As Object, e As EventArgs) Handles PickTimer.Tick
        Dim p = Forms.Cursor.Position
        PickedColor = ColorPickerManager.GetColor(p.X, p.Y)
        BorderColor.Background = New Media.SolidColorBrush(PickedColor)
        ' Upper-case hex of the three channels: R 255, G 128, B 0 gives #FF8000. This text is what
        ' the clipboard button copies.
        TextBlockColor.Text = $"#{PickedColor.R:X2}{PickedColor.G:X2}{PickedColor.B:X2}"
    End Sub

    Private Sub ButtonApply_Click(sender As Object, e As RoutedEventArgs) Handles ButtonFill.Click, ButtonLine.Click, ButtonText.Click
        ' Office's order puts red in the low byte, so #FF8000 becomes 255 + 128 × 256 = 33023.
        Dim officeColor As Integer = RGB.FromColor(PickedColor).ToLong()
        Try
            ' One handler serves the three buttons, and sender picks the target; for text, shapes
            ' without a text frame are skipped.
            For Each s As Shape In NetOffice.PowerPointApi.Application.GetActiveInstance().ActiveWindow.Selection.ShapeRange
                If sender Is ButtonFill Then
                    s.Fill.ForeColor.RGB = officeColor
                ElseIf sender Is ButtonLine Then
                    s.Line.ForeColor.RGB = officeColor
                ElseIf s.HasTextFrame Then
                    s.TextFrame.TextRange.Font.Color.RGB = officeColor
                End If
            Next
        Catch ex As Exception
            MsgBox(My.Resources.ErrorNoOneSelectedShape, MsgBoxStyle.Information, ThisAddIn.APP_NAME)
        End Try
    End Sub

    Private Sub ButtonClipboard_Click(sender As Object, e As RoutedEventArgs) Handles ButtonClipboard.Click
        Clipboard.SetText(TextBlockColor.Text)
    End Sub

    Private Sub MetroWindowColorPicker_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Stops a pick that is still running and releases Esc, then clears the ribbon's toggle
        ' state and invalidates the button so Office asks for its pressed state again.
        PickTimer.Stop()
        EscHotKey.UnregisterGlobalHotKey()
        ThisAddIn.ToggleButtonColorPickerPressed = False
        ThisAddIn.RibbonUI.InvalidateControl("RibbonButtonColorPicker")
    End Sub
End Class
