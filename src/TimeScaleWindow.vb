' Estimates how long the selected slides play and rescales their timing. Totals are rebuilt from
' the slides chosen in SlidesSelector when that selection changes or a scale is applied. Each
' slide counts its transition plus the span of its main animation sequence. The scale box only
' drives a preview of the scaled total. Apply multiplies transition and effect durations and
' delays in place, and the totals are then read again from the presentation.
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows
Imports System.Windows.Controls
Imports MahApps.Metro.Controls

Imports NETP = NetOffice.PowerPointApi
Partial Public Class TimeScaleWindow
    Inherits MetroWindow

    ' 获取当前打开的应用程序
    Private App As NETP.Application = NETP.Application.GetActiveInstance
    ' 获取当前的演示文稿
    Private Pres As NETP.Presentation = App.ActivePresentation
    ''' <summary>
    ''' Sum of the per-slide seconds, kept as the unscaled base for the preview.
    ''' </summary>
    Private CurrentDuration As TimeSpan
    Private TimeFormat As String = "mm\:ss\.fff"
    Private SlideDuration As New List(Of Single)

    ''' <summary>
    ''' 窗体加载时动作
    ''' </summary>
    Private Sub MetroWindowTimeScale_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        SlidesSelector.SetApplication(App)

        RefreshSlidesDuration()
        ' The handler takes no arguments, which VB allows through relaxed delegate conversion; the
        ' refresh above has already drawn the first preview.
        AddHandler numScale.ValueChanged, AddressOf numScale_ValueChanged
    End Sub
    ' 更改倍速，更新时长
    Private Sub numScale_ValueChanged()
        ' An empty scale box counts as a scale of 1.
        TxtPreviewDuration.Text = TimeSpan.FromMilliseconds(CurrentDuration.TotalMilliseconds * If(numScale.Value, 1)).ToString(TimeFormat)
    End Sub
    ' 应用放缩
    Private Sub ButtonApply_Click(sender As Object, e As RoutedEventArgs) Handles ButtonApply.Click
        ApplySlidesScale(If(numScale.Value, 1))
        RefreshSlidesDuration()
    End Sub
    ' 退出按钮
    Private Sub ButtonExit_Click(sender As Object, e As RoutedEventArgs) Handles ButtonExit.Click
        Close()
    End Sub
    ' 刷新总时长
    Private Sub RefreshSlidesDuration()
        GetSlidesDuration()
        ' For example, slides of 4 s and 6.5 s give 00:10.500, and a scale of 2 then previews
        ' 00:21.000.
        CurrentDuration = TimeSpan.FromSeconds(SlideDuration.Sum)
        TxtCurrentDuration.Text = CurrentDuration.ToString(TimeFormat)
        numScale_ValueChanged()
    End Sub
    Private Sub GetSlidesDuration()
        SlideDuration.Clear()
        Dim SlideDurationValue As Single
        Dim CurrentSlideDurationValue As Single
        Dim SlideRange As NETP.SlideRange = SlidesSelector.SlideRange
        If Not SlideRange Is Nothing Then
            For Each Slide As NETP.Slide In SlideRange
                SlideDurationValue = 0.0F
                '添加页面切换延时
                With Slide
                    ' Transition time is counted only when the slide has an entry effect.
                    If .SlideShowTransition.EntryEffect = NETP.Enums.PpEntryEffect.ppEffectNone Then
                    Else
                        SlideDurationValue += .SlideShowTransition.Duration
                    End If
                    CurrentSlideDurationValue = SlideDurationValue + GetSequenceTime(.TimeLine.MainSequence)
                End With
                SlideDuration.Add(CurrentSlideDurationValue)
            Next
        End If


    End Sub
    ' 获取动画时长
    Private Function GetSequenceTime(ByRef seq As NETP.Sequence) As Single
        Dim SeqTriggerMax As Single = 0.0F
        Dim SingleSeqTime As New List(Of Single)
        For Each Eff As NETP.Effect In seq
            ' Click and after-previous effects start once everything before them has ended, so the
            ' baseline moves to the latest end seen so far, while with-previous effects keep the
            ' current baseline. For example, A on click lasting 1 s ends at 1, B with previous
            ' after a 0.5 s delay lasting 1 s ends at 1.5, and C after previous lasting 2 s ends
            ' at 3.5, which is the sequence total. Waiting for a click adds nothing.
            Select Case Eff.Timing.TriggerType
                Case NETP.Enums.MsoAnimTriggerType.msoAnimTriggerOnPageClick, NETP.Enums.MsoAnimTriggerType.msoAnimTriggerAfterPrevious
                    If SingleSeqTime.Count > 0 Then SeqTriggerMax = SingleSeqTime.Max
                Case Else

            End Select
            SingleSeqTime.Add(GetEffectEndTime(Eff) + SeqTriggerMax)
        Next
        If SingleSeqTime.Count = 0 Then
            Return 0
        Else
            Return SingleSeqTime.Max
        End If
    End Function
    ' 获取单个动画效果的时长
    Private Function GetEffectEndTime(ByRef eff As NETP.Effect) As Single
        ' Delay plus one run per repeat: a delay of 0.5, a duration of 1 and a repeat count of 3
        ' give 3.5 s.
        Return eff.Timing.TriggerDelayTime + eff.Timing.Duration * eff.Timing.RepeatCount
    End Function
    ' 应用放缩
    Private Sub ApplySlidesScale(ScaleDegree As Single)
        ' Any failing property read or write is skipped, and the loop goes on with the next item.
        On Error Resume Next
        Dim SlideRange As NETP.SlideRange = SlidesSelector.SlideRange
        If SlideRange Is Nothing Then Exit Sub
        For Each Slide As NETP.Slide In SlideRange
            With Slide
                .SlideShowTransition.Duration *= ScaleDegree
                With .TimeLine
                    ' 普通动画
                    For Each eff As NETP.Effect In .MainSequence
                        With eff.Timing
                            .Duration *= ScaleDegree
                            .TriggerDelayTime *= ScaleDegree
                        End With
                    Next
                    ' 点击触发动画
                    For Each ints As NETP.Sequence In .InteractiveSequences
                        For Each eff As NETP.Effect In ints
                            With eff.Timing
                                .Duration *= ScaleDegree
                                .TriggerDelayTime *= ScaleDegree
                            End With
                        Next
                    Next
                End With

            End With
        Next
    End Sub
    Private Sub SlidesSelector_SlideRangeChange(sender As Object, e As RoutedEventArgs) Handles SlidesSelector.SlideRangeChange
        RefreshSlidesDuration()
    End Sub

End Class
