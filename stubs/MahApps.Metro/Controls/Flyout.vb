' A small working replacement for MahApps.Metro: Flyout, a panel that slides over one side of a
' MetroWindow while IsOpen, and FlyoutsControl, the layer that holds the window's flyouts.
Imports System.Windows.Controls.Primitives
Imports System.Windows.Documents
Imports System.Windows.Media

Namespace MahApps.Metro.Controls

    Public Enum Position
        Left
        Right
        Top
        Bottom
    End Enum

    ''' <summary>
    ''' Open flyouts overlap in the order of their items here, unlike MahApps.Metro's
    ''' FlyoutsControl, which brings the most recently opened flyout to the top.
    ''' </summary>
    Public Class FlyoutsControl
        Inherits ItemsControl

        Public Sub New()
            ' Every flyout lies in the same cell, over the window's content.
            ItemsPanel = New ItemsPanelTemplate(New FrameworkElementFactory(GetType(Grid)))
        End Sub
    End Class

    ''' <summary>
    ''' IsOpen only switches Visibility here, so the panel appears and vanishes at once, unlike
    ''' MahApps.Metro's Flyout, which slides in and out with an animation.
    ''' </summary>
    Public Class Flyout
        Inherits HeaderedContentControl


        Public Shared ReadOnly IsOpenProperty As DependencyProperty = DependencyProperty.Register("IsOpen", GetType(Boolean), GetType(Flyout),
            New FrameworkPropertyMetadata(False, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf IsOpenPropertyChanged))
        Public Shared ReadOnly PositionProperty As DependencyProperty = DependencyProperty.Register("Position", GetType(Position), GetType(Flyout),
            New PropertyMetadata(Position.Left, Sub(d, e) DirectCast(d, Flyout).UpdateState()))
        Public Shared ReadOnly IsOpenChangedEvent As RoutedEvent = EventManager.RegisterRoutedEvent("IsOpenChanged", RoutingStrategy.Bubble, GetType(RoutedEventHandler), GetType(Flyout))
        Private Shared ReadOnly FlyoutTemplate As ControlTemplate = BuildTemplate()

        Public Sub New()
            Template = FlyoutTemplate
            Background = SystemColors.WindowBrush
            BorderBrush = MetroWindow.AccentBrush
            BorderThickness = New Thickness(1)
            UpdateState()
        End Sub

        Public Property IsOpen As Boolean
            Get
                Return CBool(GetValue(IsOpenProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsOpenProperty, value)
            End Set
        End Property

        Public Property Position As Position
            Get
                Return DirectCast(GetValue(PositionProperty), Position)
            End Get
            Set(value As Position)
                SetValue(PositionProperty, value)
            End Set
        End Property

        Public Custom Event IsOpenChanged As RoutedEventHandler
            AddHandler(value As RoutedEventHandler)
                Me.AddHandler(IsOpenChangedEvent, value)
            End AddHandler
            RemoveHandler(value As RoutedEventHandler)
                Me.RemoveHandler(IsOpenChangedEvent, value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As RoutedEventArgs)
                Me.RaiseEvent(e)
            End RaiseEvent
        End Event

        Private Shared Sub IsOpenPropertyChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim f = DirectCast(d, Flyout)
            f.UpdateState()
            f.RaiseEvent(New RoutedEventArgs(IsOpenChangedEvent, f))
        End Sub

        ''' <summary>Shown only while open, stretched along the side its Position names.</summary>
        Private Sub UpdateState()
            Visibility = If(IsOpen, Visibility.Visible, Visibility.Collapsed)
            Dim vertical As Boolean = Position = Position.Left OrElse Position = Position.Right
            HorizontalAlignment = If(Not vertical, HorizontalAlignment.Stretch, If(Position = Position.Left, HorizontalAlignment.Left, HorizontalAlignment.Right))
            VerticalAlignment = If(vertical, VerticalAlignment.Stretch, If(Position = Position.Top, VerticalAlignment.Top, VerticalAlignment.Bottom))
        End Sub

        Private Shared Function BuildTemplate() As ControlTemplate
            Dim close As New FrameworkElementFactory(GetType(Button))
            close.SetValue(DockPanel.DockProperty, Dock.Right)
            close.SetValue(ContentControl.ContentProperty, "r")
            close.SetValue(Control.FontFamilyProperty, New FontFamily("Marlett"))
            close.SetValue(FrameworkElement.WidthProperty, 28.0)
            close.AddHandler(ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf CloseClicked))
            Dim header As New FrameworkElementFactory(GetType(ContentPresenter))
            header.SetValue(ContentPresenter.ContentSourceProperty, "Header")
            header.SetValue(TextElement.FontSizeProperty, 20.0)
            header.SetValue(FrameworkElement.VerticalAlignmentProperty, VerticalAlignment.Center)
            Dim headerRow As New FrameworkElementFactory(GetType(DockPanel))
            headerRow.SetValue(DockPanel.DockProperty, Dock.Top)
            headerRow.SetValue(FrameworkElement.MarginProperty, New Thickness(10, 10, 10, 0))
            headerRow.AppendChild(close)
            headerRow.AppendChild(header)
            Dim layout As New FrameworkElementFactory(GetType(DockPanel))
            layout.AppendChild(headerRow)
            layout.AppendChild(New FrameworkElementFactory(GetType(ContentPresenter)))
            Dim frame As New FrameworkElementFactory(GetType(Border))
            frame.SetValue(Border.BackgroundProperty, New TemplateBindingExtension(BackgroundProperty))
            frame.SetValue(Border.BorderBrushProperty, New TemplateBindingExtension(BorderBrushProperty))
            frame.SetValue(Border.BorderThicknessProperty, New TemplateBindingExtension(BorderThicknessProperty))
            frame.AppendChild(layout)
            Return New ControlTemplate(GetType(Flyout)) With {.VisualTree = frame}
        End Function

        Private Shared Sub CloseClicked(sender As Object, e As RoutedEventArgs)
            DirectCast(DirectCast(sender, FrameworkElement).TemplatedParent, Flyout).IsOpen = False
        End Sub
    End Class

End Namespace
