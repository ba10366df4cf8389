Imports System.Windows
Imports System.Windows.Controls
Imports NetOffice

Partial Public Class UserControlSlidesSelector
    Inherits UserControl

    Dim HasInitialized As Boolean = False
    Public Application As PowerPointApi.Application
    Public DocumentWindow As PowerPointApi.DocumentWindow

    ' Slide range as text in format '1-10,20,25,29-32'
    Public Shared ReadOnly SlideRangeTextProperty As DependencyProperty = _
DependencyProperty.Register("SlideRangeText", GetType(String), GetType(UserControlSlidesSelector), New PropertyMetadata(Nothing))
    Public Property SlideRangeText() As String
        Get
            Return GetValue(SlideRangeTextProperty)
        End Get
        Set(ByVal value As String)
            SetValue(SlideRangeTextProperty, value)
        End Set
    End Property

    ' Slide range as PowerPoint range object
    Public ReadOnly Property SlideRange() As PowerPointApi.SlideRange
        Get
            If HasInitialized Then
                Return GetSlideRange(DocumentWindow)
            Else
                Return Nothing
            End If
        End Get
    End Property


    ' The selected slides as a list; empty when the selector gives no range
    Public ReadOnly Property SelectedSlides() As List(Of PowerPointApi.Slide)
        Get
            Dim range As PowerPointApi.SlideRange = SlideRange
            If range Is Nothing Then Return New List(Of PowerPointApi.Slide)
            Return range.Cast(Of PowerPointApi.Slide).ToList
        End Get
    End Property

    ' How shapes are put onto each selected slide
    Public Property PasteShapeMode As PasteShapeMode = PasteShapeMode.Paste

    ' Get SlideRange based on selector values
    Public Function GetSlideRange(Wnd As PowerPointApi.DocumentWindow) As PowerPointApi.SlideRange

        Dim result As PowerPointApi.SlideRange = Nothing

        Try
            If RadAllSlides.IsChecked Then
                ' All not hidden slides
                result = GetNotHiddenSlideRange(Wnd.Presentation.Slides.Range, Wnd)
            End If
            If RadSelectedSlides.IsChecked Then
                ' Selected slides
                Try
                    result = GetNotHiddenSlideRange(Wnd.Selection.SlideRange, Wnd)
                Catch ex As Exception
                    ' If Selection is not slide type, select all not hidden slides
                    result = GetNotHiddenSlideRange(Wnd.Presentation.Slides.Range, Wnd)
                End Try
            End If
            If RadSlidesRange.IsChecked Then
                ' Slides given by range text
                Dim slideNumbers As New List(Of Integer)
                If Not (String.IsNullOrWhiteSpace(TextRange.Text) Or Validation.GetHasError(TextRange)) Then
                    ' Parse text
                    Dim rangeString As String = TextRange.Text
                    ' Search for ranges like a-b.
                    Dim rngMatches As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(rangeString, "\d+\-\d+")
                    For Each rngMatch As System.Text.RegularExpressions.Match In rngMatches
                        ' Expand ranges
                        Dim iNums = Split(rngMatch.ToString, "-").Select(Function(rngString) CLng(rngString)).ToArray
                        Dim len As Integer = iNums.Max - iNums.Min
                        Dim first As Integer = CInt(iNums.Min)
                        slideNumbers.AddRange(Enumerable.Range(first, len + 1).ToList)
                    Next
                    ' Search for single numbers a,b,c,d...
                    slideNumbers.AddRange(Split(rangeString, ",").Where(Function(rng) Len(rng) > 0).Where(Function(rng) Not rng.Contains("-")).Select(Function(rng) CInt(rng)))
                    ' Filter existing ones
                    slideNumbers = slideNumbers.Distinct.Where(Function(n) n <= Wnd.Presentation.Slides.Count).ToList
                    If slideNumbers.Count > 0 Then
                        ' Return slide range
                        result = GetNotHiddenSlideRange(Wnd.Presentation.Slides.Range(slideNumbers.ToArray), Wnd)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        Return result

    End Function

    ' Get slide range not including hidden slides
    Private Function GetNotHiddenSlideRange(slides As PowerPointApi.SlideRange, wnd As PowerPointApi.DocumentWindow) As PowerPointApi.SlideRange

        ' Include hidden?
        If chkIncludeHidden.IsChecked Then
            Return slides
        Else
            ' Filter not hidden
            Dim notHiddenSlideNumbers As New List(Of Integer)
            For Each slide As PowerPointApi.Slide In slides
                If slide.SlideShowTransition.Hidden = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse Then
                    notHiddenSlideNumbers.Add(slide.SlideIndex)
                End If
            Next
            If notHiddenSlideNumbers.Count > 0 Then
                Return wnd.Presentation.Slides.Range(notHiddenSlideNumbers.ToArray)
            Else
                Return Nothing
            End If
        End If

    End Function


    ' Routed event for slide range change
    Public Shared ReadOnly SlideRangeChangeEvent As RoutedEvent = EventManager.RegisterRoutedEvent("SlideRangeChange", RoutingStrategy.Bubble, GetType(RoutedEventHandler), GetType(UserControlSlidesSelector))

    ' Define the event for slide range change
    Public Custom Event SlideRangeChange As RoutedEventHandler
        AddHandler(ByVal value As RoutedEventHandler)
            Me.AddHandler(SlideRangeChangeEvent, value)
        End AddHandler
        RemoveHandler(ByVal value As RoutedEventHandler)
            Me.RemoveHandler(SlideRangeChangeEvent, value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Me.RaiseEvent(e)
        End RaiseEvent
    End Event

    ' SlideRangeChanged Trivial Function
    Private Sub Rad_Checked(sender As Object, e As RoutedEventArgs) Handles RadAllSlides.Checked, RadSelectedSlides.Checked
        SlideRangeChangedEvent()
    End Sub

    ' SlideRangeChanged Range Aware Function
    Private Sub RadSlidesRange_Checked(sender As Object, e As RoutedEventArgs) Handles RadSlidesRange.Checked
        SlideRangeChangedEvent()
        TextRange.Focus()
        TextRange.SelectAll()
    End Sub

    ' SlideRangeChanged Range aware function
    Private Sub TextRange_TextChanged(sender As Object, e As TextChangedEventArgs) Handles TextRange.TextChanged
        SlideRangeChangedEvent()
    End Sub

    ' SlideRangeChanged Include hidden function
    Private Sub chkIncludeHidden_CheckedChange() Handles chkIncludeHidden.Unchecked, chkIncludeHidden.Checked
        SlideRangeChangedEvent()
    End Sub

    ' Raise the SlideRange Event
    Private Sub SlideRangeChangedEvent()
        Dim Arg As New RoutedEventArgs(SlideRangeChangeEvent)
        Me.RaiseEvent(Arg)
    End Sub

    ' Initializes the UserControl
    Private Sub UserControlSlidesSelector_Initialized(sender As Object, e As System.EventArgs) Handles Me.Initialized
        DataContext = Me
    End Sub

    Public Sub SetApplication()
        Dim App As PowerPointApi.Application = PowerPointApi.Application.GetActiveInstance
        SetApplication(App)
    End Sub

    ' Store application and document window object
    Public Sub SetApplication(App As PowerPointApi.Application)
        If Not App Is Nothing Then
            HasInitialized = True
            Application = App
            ' Updates for window change
            DocumentWindow = Application.ActiveWindow
            AddHandler Application.SlideSelectionChangedEvent, AddressOf App_SlideSelectionChanged
        Else
            HasInitialized = False
            Application = Nothing
            DocumentWindow = Nothing
        End If

    End Sub
    ' Application Slide selection changed event handler
    Private Sub App_SlideSelectionChanged(SldRange As PowerPointApi.SlideRange)
        If RadSelectedSlides.IsChecked And Application.ActiveWindow Is DocumentWindow Then
            SlideRangeChangedEvent()
        End If
    End Sub

End Class
