' A small working replacement for MahApps.Metro: MetroWindow, a Window that draws its own title bar
' and holds a flyout layer and a dialog layer over its content.
Imports System.Windows.Controls.Primitives
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Shell
Imports MahApps.Metro.Controls.Dialogs

Namespace MahApps.Metro.Controls

    Public Class MetroWindow
        Inherits Window

        Friend Shared ReadOnly AccentBrush As Brush = Frozen(New SolidColorBrush(Color.FromRgb(&H41, &HB1, &HE1)))
        Private Shared ReadOnly OverlayBrush As Brush = Frozen(New SolidColorBrush(Color.FromArgb(&HA0, &HFF, &HFF, &HFF)))

        Public Shared ReadOnly ShowTitleBarProperty As DependencyProperty = DependencyProperty.Register("ShowTitleBar", GetType(Boolean), GetType(MetroWindow), New PropertyMetadata(True))
        Public Shared ReadOnly ShowMinButtonProperty As DependencyProperty = DependencyProperty.Register("ShowMinButton", GetType(Boolean), GetType(MetroWindow), New PropertyMetadata(True))
        Public Shared ReadOnly ShowMaxRestoreButtonProperty As DependencyProperty = DependencyProperty.Register("ShowMaxRestoreButton", GetType(Boolean), GetType(MetroWindow), New PropertyMetadata(True))
        Public Shared ReadOnly TitlebarHeightProperty As DependencyProperty = DependencyProperty.Register("TitlebarHeight", GetType(Integer), GetType(MetroWindow), New PropertyMetadata(30))
        Public Shared ReadOnly FlyoutsProperty As DependencyProperty = DependencyProperty.Register("Flyouts", GetType(FlyoutsControl), GetType(MetroWindow), New PropertyMetadata(Nothing))
        ' Built after the properties above, which the template binds to.
        Private Shared ReadOnly WindowTemplate As ControlTemplate = BuildTemplate()

        Private titleBar As FrameworkElement
        Private buttons As Panel
        Private minButton, maxButton As Button
        Private overlay As Grid
        Private sizingBeforeDialogs As SizeToContent

        Public Sub New()
            Template = WindowTemplate
            WindowStyle = WindowStyle.None
            CommandBindings.Add(New CommandBinding(SystemCommands.CloseWindowCommand, Sub() SystemCommands.CloseWindow(Me)))
            CommandBindings.Add(New CommandBinding(SystemCommands.MinimizeWindowCommand, Sub() SystemCommands.MinimizeWindow(Me)))
            CommandBindings.Add(New CommandBinding(SystemCommands.MaximizeWindowCommand,
                Sub() WindowState = If(WindowState = WindowState.Maximized, WindowState.Normal, WindowState.Maximized)))
            UpdateChrome()
        End Sub

        Public Property ShowTitleBar As Boolean
            Get
                Return CBool(GetValue(ShowTitleBarProperty))
            End Get
            Set(value As Boolean)
                SetValue(ShowTitleBarProperty, value)
            End Set
        End Property

        Public Property ShowMinButton As Boolean
            Get
                Return CBool(GetValue(ShowMinButtonProperty))
            End Get
            Set(value As Boolean)
                SetValue(ShowMinButtonProperty, value)
            End Set
        End Property

        Public Property ShowMaxRestoreButton As Boolean
            Get
                Return CBool(GetValue(ShowMaxRestoreButtonProperty))
            End Get
            Set(value As Boolean)
                SetValue(ShowMaxRestoreButtonProperty, value)
            End Set
        End Property

        Public Property TitlebarHeight As Integer
            Get
                Return CInt(GetValue(TitlebarHeightProperty))
            End Get
            Set(value As Integer)
                SetValue(TitlebarHeightProperty, value)
            End Set
        End Property

        Public Property Flyouts As FlyoutsControl
            Get
                Return DirectCast(GetValue(FlyoutsProperty), FlyoutsControl)
            End Get
            Set(value As FlyoutsControl)
                SetValue(FlyoutsProperty, value)
            End Set
        End Property

        ''' <summary>The settings a dialog of this window uses when its caller passes none.</summary>
        Public Property MetroDialogOptions As New MetroDialogSettings

        Public Overrides Sub OnApplyTemplate()
            MyBase.OnApplyTemplate()
            titleBar = TryCast(GetTemplateChild("PART_TitleBar"), FrameworkElement)
            buttons = TryCast(GetTemplateChild("PART_WindowButtons"), Panel)
            minButton = TryCast(GetTemplateChild("PART_Min"), Button)
            maxButton = TryCast(GetTemplateChild("PART_Max"), Button)
            overlay = TryCast(GetTemplateChild("PART_Overlay"), Grid)
            UpdateChrome()
        End Sub

        Protected Overrides Sub OnPropertyChanged(e As DependencyPropertyChangedEventArgs)
            MyBase.OnPropertyChanged(e)
            If e.Property Is ShowTitleBarProperty OrElse e.Property Is ShowMinButtonProperty OrElse e.Property Is ShowMaxRestoreButtonProperty OrElse
               e.Property Is TitlebarHeightProperty OrElse e.Property Is ResizeModeProperty OrElse e.Property Is WindowStateProperty Then UpdateChrome()
        End Sub

        ''' <summary>Shows the title bar and the window buttons the properties ask for; the title bar is also the drag area.</summary>
        Private Sub UpdateChrome()
            Dim canResize As Boolean = ResizeMode = ResizeMode.CanResize OrElse ResizeMode = ResizeMode.CanResizeWithGrip
            WindowChrome.SetWindowChrome(Me, New WindowChrome With {
                .CaptionHeight = If(ShowTitleBar, TitlebarHeight, 0),
                .GlassFrameThickness = New Thickness(0),
                .ResizeBorderThickness = New Thickness(If(canResize, 6, 0)),
                .UseAeroCaptionButtons = False})
            If titleBar Is Nothing Then Return
            titleBar.Height = TitlebarHeight
            titleBar.Visibility = If(ShowTitleBar, Visibility.Visible, Visibility.Collapsed)
            buttons.Height = TitlebarHeight
            For Each b As Control In buttons.Children
                b.Foreground = If(ShowTitleBar, Brushes.White, SystemColors.ControlTextBrush)
            Next
            minButton.Visibility = If(ShowMinButton AndAlso ResizeMode <> ResizeMode.NoResize, Visibility.Visible, Visibility.Collapsed)
            maxButton.Visibility = If(ShowMaxRestoreButton AndAlso canResize, Visibility.Visible, Visibility.Collapsed)
            maxButton.Content = If(WindowState = WindowState.Maximized, "2", "1")
        End Sub

        ''' <summary>
        ''' Puts a dialog over the window's content; the layer under it keeps the mouse off the content.
        ''' While dialogs show, the window keeps its size instead of growing to fit them.
        ''' </summary>
        Friend Sub AddDialog(dialog As UIElement)
            ApplyTemplate()
            If overlay.Children.Count = 0 Then
                sizingBeforeDialogs = SizeToContent
                SizeToContent = SizeToContent.Manual
            End If
            overlay.Children.Add(dialog)
            overlay.Visibility = Visibility.Visible
        End Sub

        Friend Sub RemoveDialog(dialog As UIElement)
            If Not overlay.Children.Contains(dialog) Then Return
            overlay.Children.Remove(dialog)
            If overlay.Children.Count > 0 Then Return
            overlay.Visibility = Visibility.Collapsed
            SizeToContent = sizingBeforeDialogs
        End Sub

        Private Shared Function BuildTemplate() As ControlTemplate
            Dim title As New FrameworkElementFactory(GetType(TextBlock))
            ' The title shows as written here, unlike MahApps.Metro's MetroWindow, which shows it
            ' in upper case by default.
            title.SetValue(TextBlock.TextProperty, New TemplateBindingExtension(TitleProperty))
            title.SetValue(TextBlock.ForegroundProperty, Brushes.White)
            title.SetValue(TextBlock.FontSizeProperty, 14.0)
            title.SetValue(TextBlock.MarginProperty, New Thickness(10, 0, 140, 0))
            title.SetValue(TextBlock.VerticalAlignmentProperty, VerticalAlignment.Center)
            title.SetValue(TextBlock.TextTrimmingProperty, TextTrimming.CharacterEllipsis)
            Dim bar As New FrameworkElementFactory(GetType(Border), "PART_TitleBar")
            bar.SetValue(DockPanel.DockProperty, Dock.Top)
            bar.SetValue(Border.BackgroundProperty, AccentBrush)
            bar.AppendChild(title)

            Dim content As New FrameworkElementFactory(GetType(AdornerDecorator))
            content.AppendChild(New FrameworkElementFactory(GetType(ContentPresenter)))
            Dim flyoutLayer As New FrameworkElementFactory(GetType(ContentPresenter))
            flyoutLayer.SetValue(ContentPresenter.ContentProperty, New TemplateBindingExtension(FlyoutsProperty))
            Dim body As New FrameworkElementFactory(GetType(Grid))
            body.AppendChild(content)
            body.AppendChild(flyoutLayer)
            Dim layout As New FrameworkElementFactory(GetType(DockPanel))
            layout.AppendChild(bar)
            layout.AppendChild(body)

            Dim windowButtons As New FrameworkElementFactory(GetType(StackPanel), "PART_WindowButtons")
            windowButtons.SetValue(StackPanel.OrientationProperty, Orientation.Horizontal)
            windowButtons.SetValue(FrameworkElement.HorizontalAlignmentProperty, HorizontalAlignment.Right)
            windowButtons.SetValue(FrameworkElement.VerticalAlignmentProperty, VerticalAlignment.Top)
            windowButtons.SetValue(WindowChrome.IsHitTestVisibleInChromeProperty, True)
            windowButtons.AppendChild(CaptionButton("PART_Min", "0", SystemCommands.MinimizeWindowCommand))
            windowButtons.AppendChild(CaptionButton("PART_Max", "1", SystemCommands.MaximizeWindowCommand))
            windowButtons.AppendChild(CaptionButton("PART_Close", "r", SystemCommands.CloseWindowCommand))

            Dim dialogLayer As New FrameworkElementFactory(GetType(Grid), "PART_Overlay")
            dialogLayer.SetValue(Panel.BackgroundProperty, OverlayBrush)
            dialogLayer.SetValue(UIElement.VisibilityProperty, Visibility.Collapsed)

            Dim layers As New FrameworkElementFactory(GetType(Grid))
            layers.AppendChild(layout)
            layers.AppendChild(windowButtons)
            layers.AppendChild(dialogLayer)
            Dim frame As New FrameworkElementFactory(GetType(Border))
            frame.SetValue(Border.BackgroundProperty, New TemplateBindingExtension(BackgroundProperty))
            frame.SetValue(Border.BorderBrushProperty, AccentBrush)
            frame.SetValue(Border.BorderThicknessProperty, New Thickness(1))
            frame.AppendChild(layers)
            Return New ControlTemplate(GetType(MetroWindow)) With {.VisualTree = frame}
        End Function

        Private Shared Function CaptionButton(name As String, glyph As String, command As ICommand) As FrameworkElementFactory
            Dim b As New FrameworkElementFactory(GetType(Button), name)
            b.SetValue(ContentControl.ContentProperty, glyph)
            b.SetValue(Control.FontFamilyProperty, New FontFamily("Marlett"))
            b.SetValue(Control.BackgroundProperty, Brushes.Transparent)
            b.SetValue(Control.BorderThicknessProperty, New Thickness(0))
            b.SetValue(FrameworkElement.WidthProperty, 40.0)
            b.SetValue(UIElement.FocusableProperty, False)
            b.SetValue(ButtonBase.CommandProperty, command)
            Return b
        End Function

        Friend Shared Function Frozen(brush As Brush) As Brush
            brush.Freeze()
            Return brush
        End Function
    End Class

End Namespace
