Imports MahApps.Metro

Public Class ZoomItWindow
    Inherits MahApps.Metro.Controls.MetroWindow

    Public Const app_Sec As String = "ZoomIt"
    Public Const app_Key As String = "DontShowNextTime"

    '关闭窗体时，保存选中状态
    Private Sub MetroWindowZoomIt_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' The checkbox state is saved under section "ZoomIt" and key "DontShowNextTime" every time
        ' the window closes.
        SaveSetting("Fenvolix Tools", app_Sec, app_Key, CheckBoxNotShowNextTime.IsChecked)
    End Sub

End Class
