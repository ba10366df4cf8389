' Edits the countdown settings and can start a timed slide show. The dialog loads the total time,
' the warning threshold, the warning switch and the "don't show next time" flag from the VB
' registry settings under the section the countdown window also reads. Save writes them back. Play
' writes them, starts the show from the selected slide and opens a countdown window at the show's
' right edge. Saving must come before the countdown window is created, because that window reads
' its settings when it is constructed.
Imports NetOffice.PowerPointApi
Imports System.Drawing
Imports System.Windows

Public Class CountDownSettingsWindow
    Public Shared Key_numTimeAll As String = "numTimeAll"
    Public Shared Key_numTimeWarn As String = "numTimeWarn"
    Public Shared Key_chkTimeWarn As String = "chkTimeWarn"
    Public Shared Key_chkDontShowNextTime As String = "chkDontShowNextTime"

    Private Sub SaveSettings()
        SaveSetting("Fenvolix Tools", CountDownWindow.app_Sec, Key_numTimeAll, numTimeAll.Value)
        SaveSetting("Fenvolix Tools", CountDownWindow.app_Sec, Key_numTimeWarn, numTimeWarn.Value)
        SaveSetting("Fenvolix Tools", CountDownWindow.app_Sec, Key_chkTimeWarn, chkTimeWarn.IsChecked)
        SaveSetting("Fenvolix Tools", CountDownWindow.app_Sec, Key_chkDontShowNextTime, chkDontShowNextTime.IsChecked)
    End Sub


    Private Sub MetroWindowCountDownSettings_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        numTimeAll.Value = GetSetting("Fenvolix Tools", CountDownWindow.app_Sec, Key_numTimeAll, 300) '默认五分钟
        numTimeWarn.Value = GetSetting("Fenvolix Tools", CountDownWindow.app_Sec, Key_numTimeWarn, 5) '默认五秒钟，变色提示
        chkTimeWarn.IsChecked = GetSetting("Fenvolix Tools", CountDownWindow.app_Sec, Key_chkTimeWarn, "True").Equals("True") '默认提示
        ' This flag is true for any stored value except "False", while the line above is true only
        ' for exactly "True"; with the default "False" the box starts unchecked.
        chkDontShowNextTime.IsChecked = Not GetSetting("Fenvolix Tools", CountDownWindow.app_Sec, Key_chkDontShowNextTime, "False").Equals("False")

    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As RoutedEventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ButtonPlay_Click() Handles ButtonPlay.Click
        SaveSettings()
        PlayFromCurrentSlide()
        Me.Close()
    End Sub

    Private Sub ButtonSave_Click(sender As Object, e As RoutedEventArgs) Handles ButtonSave.Click
        SaveSettings()
        Me.Close()
    End Sub


    Public Shared Sub PlayFromCurrentSlide()

        Dim CountDownShow As New CountDownWindow

        Dim App As NetOffice.PowerPointApi.Application = NetOffice.PowerPointApi.Application.GetActiveInstance
        Dim Pres As Presentation = App.ActivePresentation
        Dim DoWin As DocumentWindow = App.ActiveWindow

        Dim CurrentSlideNumber As String
        ' The show is started first and then moved to the selected slide. If the selection holds
        ' no slide, Item(1) throws and the show stays where Run started it.
        Pres.SlideShowSettings.Run()
        Try
            CurrentSlideNumber = DoWin.Selection.SlideRange.Item(1).SlideIndex
            Pres.SlideShowWindow.View.GotoSlide(CurrentSlideNumber)
        Catch ex As Exception

        End Try

        ' 获取屏幕 DPI
        Dim XDPI As Single, YDPI As Single
        ' A Graphics object made from a zero window handle reports the DPI of the desktop screen.
        Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            XDPI = g.DpiX
            YDPI = g.DpiY
        End Using


        ' The show window's right edge is given in points, and DPI/72 converts it to screen units.
        ' For example, Left 0 and Width 720 at 96 DPI give 960, minus the countdown's width and a
        ' 30 margin.
        CountDownShow.Left = (Pres.SlideShowWindow.Left + Pres.SlideShowWindow.Width) * XDPI / 72 - CountDownShow.Width - 30 '默认放置在幻灯片放映图片右侧
        ' The window starts above the screen with 5 units showing, the same hidden position the
        ' countdown window uses on mouse leave.
        CountDownShow.Top = -CountDownShow.Height + 5
        ' Assigning the WithEvents field hooks SlideShowEnd, so ending the show also closes the
        ' countdown.
        CountDownShow.App = App
        CountDownShow.Pres = Pres

        CountDownShow.Show()
    End Sub

End Class
