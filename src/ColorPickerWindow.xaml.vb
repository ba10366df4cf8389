Imports System.Windows
Imports System.Windows.Threading
Imports NetOffice.PowerPointApi

''' <summary>
''' The ribbon's colour picker: picks the screen colour under the cursor and applies it to the
''' selected shapes' fill, line or text, or copies it to the clipboard.
''' </summary>
Public Class ColorPickerWindow

    Private WithEvents PickTimer As New DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(50)}
    Private PickedColor As Media.Color = Media.Colors.White

    Private Sub ButtonPick_Click(sender As Object, e As RoutedEventArgs) Handles ButtonPick.Click
        If PickTimer.IsEnabled Then
            PickTimer.Stop()
            ButtonPick.Content = My.Resources.MetroWindowColorPickerPick
        Else
            PickTimer.Start()
            ButtonPick.Content = My.Resources.MetroWindowColorPickerStop
        End If
    End Sub

    Private Sub PickTimer_Tick(sender As Object, e As EventArgs) Handles PickTimer.Tick
        Dim p = Forms.Cursor.Position
        PickedColor = ColorPickerManager.GetColor(p.X, p.Y)
        BorderColor.Background = New Media.SolidColorBrush(PickedColor)
        TextBlockColor.Text = $"#{PickedColor.R:X2}{PickedColor.G:X2}{PickedColor.B:X2}"
    End Sub

    Private Sub ButtonApply_Click(sender As Object, e As RoutedEventArgs) Handles ButtonFill.Click, ButtonLine.Click, ButtonText.Click
        Dim office As Integer = RGB.FromColor(PickedColor).ToLong()
        Try
            For Each s As Shape In NetOffice.PowerPointApi.Application.GetActiveInstance().ActiveWindow.Selection.ShapeRange
                If sender Is ButtonFill Then
                    s.Fill.ForeColor.RGB = office
                ElseIf sender Is ButtonLine Then
                    s.Line.ForeColor.RGB = office
                ElseIf s.HasTextFrame Then
                    s.TextFrame.TextRange.Font.Color.RGB = office
                End If
            Next
        Catch ex As Exception
            MsgBox(My.Resources.ErrorNoSomeSelectedShapes, MsgBoxStyle.Information, ThisAddIn.APP_NAME)
        End Try
    End Sub

    Private Sub ButtonClipboard_Click(sender As Object, e As RoutedEventArgs) Handles ButtonClipboard.Click
        Clipboard.SetText(TextBlockColor.Text)
    End Sub

    Private Sub MetroWindowColorPicker_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        PickTimer.Stop()
        ThisAddIn.ToggleButtonColorPickerPressed = False
        ThisAddIn.RibbonUI.InvalidateControl("RibbonButtonColorPicker")
    End Sub
End Class
