' Counts down a presentation's time limit in a small window over the slide show. A one-second
' timer lowers TimeNow, shows its absolute value as mm:ss and changes colour at the warning
' threshold and again in overtime. A second timer records whether the window sits at the top
' screen edge. While it does, the window hides above the screen on mouse leave and drops into view
' on hover or at the warning time. Closing stops both timers and ends the show, then a message
' reports the time used; ending the show in PowerPoint closes the window.
Imports System.ComponentModel
Imports NetOffice.PowerPointApi
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Interop
Imports System.Windows.Threading

Public Class CountDownWindow
    Public Shared app_Sec As String = "CountDown"

    Private Sub StickTop_MouseEnter(sender As Object, e As MouseEventArgs) Handles StickTop.MouseEnter
        If isStickTop Then Me.Top = 0 - TitlebarHeight

    End Sub

    Private Sub MetroWindowCountDown_Closed(sender As Object, e As EventArgs) Handles Me.Closed

        ' Elapsed time is the total minus what remains. With 300 s total and TimeNow at -20 the
        ' result is 320 s, shown as 05:20.
        Dim TimeFromTo As TimeSpan = TimeSpan.FromSeconds(TimeAll.TotalSeconds - TimeNow.TotalSeconds)

        Dim sThisTime As New Text.StringBuilder
        sThisTime.AppendFormat(My.Resources.MetroWindowCountDownTotalShowTime, Format(TimeFromTo.Minutes, "00"), Format(TimeFromTo.Seconds, "00"))

        ' The overtime part reuses the displayed minute and second text, which RefreshTime fills
        ' from the absolute value.
        If TimeNow.TotalSeconds < 0 Then
            sThisTime.AppendFormat(My.Resources.MetroWindowCountDownExtraShowTime, MText.Text, SText.Text)
        Else
            sThisTime.Append(My.Resources.MetroWindowCountDownNotExtra)
        End If

        MsgBox(sThisTime.ToString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Fenvolix Tools")

    End Sub

    Private Sub MetroWindowCountDown_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If timerStick IsNot Nothing Then
            timerStick.Stop()
            timerStick = Nothing
        End If
        If timerCountDown IsNot Nothing Then
            timerCountDown.Stop()
            timerCountDown = Nothing
        End If

        ' Setting App to Nothing first detaches the SlideShowEnd handler, so exiting the show here
        ' cannot call Close again. The Try covers a show that is already gone.
        Try
            App = Nothing
            If Pres.SlideShowWindow IsNot Nothing Then Pres.SlideShowWindow.View.Exit()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub MetroWindowCountDown_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' timerStick gets no Interval, so it ticks at the DispatcherTimer default.
        AddHandler timerStick.Tick, AddressOf timerStick_Tick
        timerStick.Start()

        ' The full time is shown at once; the first tick, one second later, shows TimeAll minus
        ' one.
        RefreshTime(TimeAll)
        TimeNow = TimeAll

        AddHandler timerCountDown.Tick, AddressOf timerCountDown_Tick
        timerCountDown.Start()

    End Sub


    Private Sub MetroWindowCountDown_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        If isStickTop Then
            Me.Top = -Me.Height + 5
        End If
    End Sub

    Private isStickTop As Boolean

    Private timerStick As New DispatcherTimer
    Private timerCountDown As New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(1)}

    ''' <summary>
    ''' These fields read the settings when the window is constructed, so later saves do not affect
    ''' an open window.
    ''' </summary>
    Private TimeAll As TimeSpan = TimeSpan.FromSeconds(CInt(GetSetting("Fenvolix Tools", app_Sec, CountDownSettingsWindow.Key_numTimeAll, 300))) '默认五分钟
    Private TimeWarn As TimeSpan = TimeSpan.FromSeconds(CInt(GetSetting("Fenvolix Tools", app_Sec, CountDownSettingsWindow.Key_numTimeWarn, 5))) '默认五秒钟，变色提示
    Private isTimeWarn As Boolean = GetSetting("Fenvolix Tools", app_Sec, CountDownSettingsWindow.Key_chkTimeWarn, "True").Equals("True") '默认提示

    Private TimeNow As TimeSpan

    Private Sub timerStick_Tick(sender As Object, e As EventArgs)


        ' A Top at or below 0 counts as docked, which includes the hidden position of -Height+5.
        If Me.Top <= 0 Then
            isStickTop = True
        Else
            isStickTop = False
        End If
    End Sub

    Private Sub timerCountDown_Tick(sender As Object, e As EventArgs)

        TimeNow = TimeNow.Subtract(TimeSpan.FromSeconds(1))
        RefreshTime(TimeNow)

        If TimeNow.TotalSeconds < 0 Then
            MText.Foreground = Me.FindResource("ControlsValidationBrush")
            MSText.Foreground = Me.FindResource("ControlsValidationBrush")
            SText.Foreground = Me.FindResource("ControlsValidationBrush")

        ElseIf TimeNow.TotalSeconds < TimeWarn.TotalSeconds Then
            MText.Foreground = Me.FindResource("HighlightBrush")
            MSText.Foreground = Me.FindResource("HighlightBrush")
            SText.Foreground = Me.FindResource("HighlightBrush")
        End If

        ' This test uses <= while the colour test uses <. With TimeWarn 5, the window drops at 5 s
        ' but turns highlighted at 4 s. It keeps pulling the window down on every later tick while
        ' docked.
        If TimeNow.TotalSeconds <= TimeWarn.TotalSeconds And isTimeWarn And isStickTop Then
            Me.Top = 0 - TitlebarHeight
        End If

    End Sub

    Private Sub gridCountDown_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles gridCountDown.MouseLeftButtonDown
        Me.DragMove()
    End Sub

    Private Sub RefreshTime(ByVal timeSpanVal As TimeSpan)
        ' The absolute value makes overtime count upward as positive minutes and seconds.
        Dim TimeLeft As TimeSpan = TimeSpan.FromSeconds(Math.Abs(timeSpanVal.TotalSeconds))
        MText.Text = Format(TimeLeft.Minutes, "00")
        SText.Text = Format(TimeLeft.Seconds, "00")
    End Sub


    Public WithEvents App As NetOffice.PowerPointApi.Application
    Public Pres As NetOffice.PowerPointApi.Presentation

    Private Sub App_SlideShowEnd(ByVal CurrentPres As Presentation) Handles App.SlideShowEndEvent

        ' The window closes only when the presentation whose show ended is the one it was started
        ' for.
        If Pres = CurrentPres Then
            Me.Close()
        End If
    End Sub


End Class
