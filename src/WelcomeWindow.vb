Imports MahApps.Metro
Imports System.Timers
Imports System.Windows.Controls

Public Class WelcomeWindow
    Inherits MahApps.Metro.Controls.MetroWindow

    Dim _clickShowNextTime As Boolean
    Dim _shutdown As Boolean

    '初始化欢迎窗体
    Private Sub MetroWindowWelcome_Initialized(sender As Object, e As EventArgs) Handles MetroWindowWelcome.Initialized
        ' The window title is the localized welcome text followed by the full version string.
        Me.Title = My.Resources.MetroWindowWelcome & " " & ThisAddIn.GetFullVersion
    End Sub

    'Flipview的水印控制
    Private Sub flipView_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles FlipViewWelcome.SelectionChanged
        ' TryCast gives Nothing instead of throwing when the sender is not a FlipView.
        Dim flipview = TryCast(sender, MahApps.Metro.Controls.FlipView)
        ' The resource name comes from the selected page index padded to two digits, so index 3
        ' looks up "MetroWindowWelcomeText03"; GetString returns Nothing when no resource has that
        ' name.
        flipview.BannerText = My.Resources.ResourceManager.GetString("MetroWindowWelcomeText" & Format(flipview.SelectedIndex, "00"))
    End Sub

    Private Sub MetroWindowWelcome_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles MetroWindowWelcome.KeyDown
        If e.Key = System.Windows.Input.Key.Escape Then Me.Close()
    End Sub

    Private Sub grdWelcome_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles GrdWelcome.MouseDown
        ' Pressing the left button anywhere on the grid starts dragging the window.
        If e.LeftButton Then Me.DragMove()
    End Sub

End Class
