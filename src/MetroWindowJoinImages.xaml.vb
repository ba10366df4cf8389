' Code-behind for a window that joins exported PowerPoint slides into one image, with a grid
' sketch of the layout and a preview tab. It attaches to the running PowerPoint instance when
' initialized, loads default settings when loaded, and rebuilds the layout sketch whenever the
' slide selection, the column count or window activation changes. Selected slides are exported as
' PNG files into a temporary folder and reused until the width or slide count changes. Settings
' are saved and the temporary folder is deleted on close.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Data
Imports MahApps.Metro.Controls.Dialogs
Imports NetOffice.PowerPointApi

Partial Public Class JoinImagesWindow
    Inherits MahApps.Metro.Controls.MetroWindow

    Private needRefresh As Boolean
    ''' <summary>
    ''' Holds the preview's width and quality and is the preview tab's data context; RefreshImage
    ''' updates it from the sliders.
    ''' </summary>
    Private PreviewHandler As JoinImageInfo
    ''' <summary>
    ''' Settings object shared by every handler; it is null until Loaded runs, and it is the
    ''' window's data context, which the grid margin bindings rely on.
    ''' </summary>
    Private Settings As JoinImagesSetting

    Private dialogSettings As MetroDialogSettings
    Private controller As ProgressDialogController

    Private App As NetOffice.PowerPointApi.Application
    Private Pres As Presentation
    Private Wnd As DocumentWindow
    ''' <summary>
    ''' Width and slide count of the last export, compared by ExportImages to decide whether the PNG
    ''' files can be reused.
    ''' </summary>
    Private _exportedImageWidth As Integer
    Private _fileNameListCount As Integer

    Private Sub MetroWindowJoinImages_Activated(sender As Object, e As EventArgs)
        RefreshGirdPreview()
    End Sub

    Private Sub MetroWindowJoinImages_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Lets the folder deletion still run if saving fails, or if the window closes before
        ' Loaded has created Settings.
        On Error Resume Next
        Settings.SaveSettings()
        Settings.DeleteTempFolder()

    End Sub

    Private Sub MetroWindowJoinImages_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        ' App, Wnd and Pres are taken once here and kept for the window's lifetime; the grid
        ' refresh and the export both read them.
        App = NetOffice.PowerPointApi.Application.GetActiveInstance
        SlidesSelector.SetApplication(App)
        Wnd = App.ActiveWindow
        Pres = App.ActivePresentation
    End Sub

    Private Async Sub MetroWindowJoinImages_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Holds the column spinner at one until RefreshGirdPreview sets the real maximum from the
        ' selected slide count.
        NumHoriCount.Maximum = 1
        Settings = JoinImagesSetting.DefaultSetting()
        ' The joined image is written beside the exported slides, so closing deletes both.
        PreviewHandler = JoinImageInfo.Create(Settings.TempImagesFolder)
        dialogSettings = New MetroDialogSettings With {.AffirmativeButtonText = My.Resources.TextAffirmative}
        RefreshGirdPreview()
        DataContext = Settings
        TabItemPreview.DataContext = PreviewHandler
        ' Activated comes before Loaded, so it is attached once the settings exist.
        AddHandler Activated, AddressOf MetroWindowJoinImages_Activated
    End Sub

    Private Async Sub ButtonSave_Click(sender As Object, e As RoutedEventArgs) Handles ButtonSave.Click
        SaveJoinedImage(sender, e)
    End Sub

    Private Sub ButtonExit_Click(sender As Object, e As RoutedEventArgs) Handles ButtonExit1.Click, ButtonExit2.Click
        Close()
    End Sub

    ''' <summary>
    ''' Changing a value only sets needRefresh in the handler below; the preview is rebuilt here,
    ''' when the mouse or key is released.
    ''' </summary>
    Private Sub sliderScale_PreviewMouseUp() Handles NumScale.PreviewMouseUp, NumScale.PreviewKeyUp, SliderScale.PreviewKeyUp, SliderScale.PreviewMouseUp, NumQuality.PreviewMouseUp, NumQuality.PreviewKeyUp, SliderQuality.PreviewKeyUp, SliderQuality.PreviewMouseUp
        RefreshImage()
    End Sub

    Private Sub sliderScale_ValueChanged() Handles NumScale.ValueChanged, SliderScale.ValueChanged, NumQuality.ValueChanged, SliderQuality.ValueChanged
        needRefresh = True
    End Sub

    Private Async Sub RefreshImage()
        ' The scale is a percentage of the joined image's width.
        PreviewHandler.ImageWidth = CInt(PreviewHandler.OriginImageWidth * SliderScale.Value / 100)
        PreviewHandler.ImageQuality = CInt(SliderQuality.Value)
        LoadPreview()
    End Sub

    Private Sub ExportImages()
        ' Export , if need, included images
        ' Skip exporting if the slides aren't changed
        Dim setting = Me.Settings
        ' Export is skipped only when both the width and the slide count equal those of the last
        ' export and every selected slide's image is there.
        If setting.FullWidth = _exportedImageWidth And Pres.Slides.Count = _fileNameListCount AndAlso setting.FileNameExportList.All(AddressOf IO.File.Exists) Then Exit Sub

        ' Despite its name this is the export height in pixels, keeping the slide's aspect ratio:
        ' a full width of 1280 on a 960 by 540 slide gives 1280 / 960 * 540 = 720.
        Dim scale = setting.FullWidth / Pres.PageSetup.SlideWidth * Pres.PageSetup.SlideHeight
        If IO.Directory.Exists(setting.TempImagesFolder) = False Then
            IO.Directory.CreateDirectory(setting.TempImagesFolder)
        End If
        For Each sld As Slide In SlidesSelector.SlideRange
            ' Each file is named after its slide's index, the same index that RefreshGirdPreview
            ' uses to pick entries from FileNameList.
            sld.Export(IO.Path.Combine(setting.TempImagesFolder, sld.SlideIndex & ".png"), "PNG", setting.FullWidth, scale)
        Next
        ' Stored only after all slides are exported, so an export that throws partway is not
        ' treated as done next time.
        _fileNameListCount = setting.FileNameList.Count
        _exportedImageWidth = setting.FullWidth
    End Sub

    Private Sub sliderImagePreview_PreviewMouseRightButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles SliderImagePreview.MouseRightButtonUp
        If ImgPreview.Source Is Nothing Then Exit Sub
        ' Sets the zoom so that the image fits the scroll viewer's width: a 600-wide viewer and a
        ' 1200-wide image give 50 percent.
        SliderImagePreview.Value = ScrollViewer.ActualWidth / ImgPreview.Source.Width * 100
    End Sub

    Private Sub sliderImagePreview_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double)) Handles SliderImagePreview.ValueChanged
        If ImgPreview.Source Is Nothing Then Exit Sub
        ' Width and height are scaled by the same percentage, so the image keeps its aspect ratio.
        ImgPreview.Width = ImgPreview.Source.Width * SliderImagePreview.Value / 100
        ImgPreview.Height = ImgPreview.Source.Height * SliderImagePreview.Value / 100
    End Sub

    Private Sub ButtonPrevious_Click(sender As Object, e As RoutedEventArgs) Handles ButtonPrevious.Click
        TabItemSettings.IsSelected = True
    End Sub

    Private Async Sub ButtonNext_Click(sender As Object, e As RoutedEventArgs) Handles ButtonNext.Click

        ExportAndJoin()

    End Sub

    Private Sub RectColorFill_PreviewMouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles RectColorFill.MouseDown
        ' By click on the ColorBlock it pops the color dialog
        Dim BackColor As Windows.Media.Color = DirectCast(RectColorFill.Fill, Windows.Media.SolidColorBrush).Color
        Dim colorDialog As New ColorPickerDialog With {.StartingColor = BackColor}

        colorDialog.Owner = Me
        If colorDialog.ShowDialog() Then
            ' The brush is changed in place, so the rectangle's fill must be a SolidColorBrush, as
            ' the cast above requires.
            DirectCast(RectColorFill.Fill, Windows.Media.SolidColorBrush).Color = colorDialog.SelectedColor
        End If
    End Sub

    Private Sub SlidesSelector_SlideRangeChange(sender As Object, e As RoutedEventArgs) Handles SlidesSelector.SlideRangeChange
        RefreshGirdPreview()
    End Sub

    ''' <summary>
    ''' Rebuilds the layout sketch from the current slide selection and keeps HorizontalCount and
    ''' VerticalCount consistent with the number of content slides.
    ''' </summary>
    Private Sub RefreshGirdPreview()
        With Settings
            .GenerateFileNameList(Pres.Slides.Count)
            Dim count As Integer
            Dim range As SlideRange = SlidesSelector.GetSlideRange(Wnd)
            Dim rect As System.Windows.Shapes.Rectangle
            Dim marginBinding As Binding

            If range IsNot Nothing Then
                ' Slide indexes start at one and the list starts at zero, so slide 3 maps to
                ' FileNameList(2).
                .FileNameExportList = range.Select(Function(sld As Slide) .FileNameList(sld.SlideIndex - 1)).ToList()
                ButtonNext.IsEnabled = True
            Else
                .FileNameExportList.Clear()
                ButtonNext.IsEnabled = False
                ' With no selection the sketch and counts stay as they were; only the Next button
                ' is disabled.
                Exit Sub
            End If

            ' The header takes the first slot and the footer the next, if any remain; what is left
            ' are the grid cells.
            count = .FileNameExportList.Count
            If .IncludeHeader Then
                GridHeader.Visibility = Visibility.Visible
                count -= 1
            Else
                GridHeader.Visibility = Visibility.Collapsed
            End If
            If .IncludeFooter And count > 0 Then
                GridFooter.Visibility = Visibility.Visible
                count -= 1
            Else
                GridFooter.Visibility = Visibility.Collapsed
            End If
            If .IncludeHeader Or .IncludeFooter Then
                LabelImageWidth.Text = My.Resources.MetroWindowJoinImagesSettingsImageFullWidth
            Else
                LabelImageWidth.Text = My.Resources.MetroWindowJoinImagesSettingsImageSingleWidth
            End If
            NumHoriCount.Maximum = count

            If count > 0 Then
                ' The column count is kept between 1 and the number of content slides, and the
                ' rows are derived from it.
                If .HorizontalCount > count Then .HorizontalCount = count
                If .HorizontalCount < 1 Then .HorizontalCount = 1
                ' For example, eight slides with both header and footer leave six cells; with four
                ' columns, 6 / 4 rounds up to two rows.
                .VerticalCount = CInt(Math.Ceiling(count / .HorizontalCount))
                GridContent.Visibility = Visibility.Visible
                GridContent.Children.Clear()
                marginBinding = New Binding("InnerMargin")
                ' One gray placeholder per content slide; its margin binds to InnerMargin on the
                ' window's data context.
                For i As Integer = 1 To count
                    rect = New System.Windows.Shapes.Rectangle
                    GridContent.Children.Add(rect)
                    With rect
                        .Height = 20
                        .SetResourceReference(System.Windows.Shapes.Shape.FillProperty, "GrayBrush5")
                        .SetBinding(FrameworkElement.MarginProperty, marginBinding)
                    End With
                Next
                ' Pads the last row with white cells: six cells in a 4 by 2 grid adds two blanks,
                ' making eight.
                If .FillWithBlank Then
                    Dim total As Integer = .HorizontalCount * .VerticalCount
                    For j As Integer = count + 1 To total
                        rect = New System.Windows.Shapes.Rectangle
                        GridContent.Children.Add(rect)
                        With rect
                            .Height = 20
                            .SetResourceReference(System.Windows.Shapes.Shape.FillProperty, "WhiteColorBrush")
                            .SetBinding(FrameworkElement.MarginProperty, marginBinding)
                        End With
                    Next
                End If
            Else
                ' With no content slides left, only the header or footer remains, so the grid is
                ' hidden and gets zero rows.
                .HorizontalCount = 1
                .VerticalCount = 0
                GridContent.Visibility = Visibility.Collapsed
            End If
        End With
    End Sub

    Private Sub scrollViewer_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles ScrollViewer.PreviewKeyDown
    End Sub

    Private Sub scrollViewer_PreviewKeyUp(sender As Object, e As Input.KeyEventArgs) Handles ScrollViewer.PreviewKeyUp
    End Sub

    Private Sub scrollViewer_PreviewMouseWheel(sender As Object, e As Input.MouseWheelEventArgs) Handles ScrollViewer.PreviewMouseWheel
    End Sub

    Private Sub numHoriCount_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double?)) Handles NumHoriCount.ValueChanged
        ' The binding updates HorizontalCount only after this event, so the new count is taken here.
        Settings.HorizontalCount = e.NewValue.GetValueOrDefault(Settings.HorizontalCount)
        ' Rebuilding the sketch also clamps the new count and recomputes the rows.
        RefreshGirdPreview()

    End Sub
End Class
