' A small working replacement for MahApps.Metro: FlipView, a Selector that shows one item at a time
' with back/next buttons and a banner line below it.
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media

Namespace MahApps.Metro.Controls

    ''' <summary>
    ''' Only the two template buttons change the shown item here, with no slide animation and no
    ''' arrow-key handling, unlike MahApps.Metro's FlipView, which animates each change and also
    ''' moves on the Left and Right keys.
    ''' </summary>
    Public Class FlipView
        Inherits Selector


        Public Shared ReadOnly BannerTextProperty As DependencyProperty = DependencyProperty.Register("BannerText", GetType(String), GetType(FlipView), New PropertyMetadata(""))
        ' Built after the properties above, which the template binds to.
        Private Shared ReadOnly FlipTemplate As ControlTemplate = BuildTemplate()

        Public Sub New()
            Template = FlipTemplate
        End Sub

        Public Property BannerText As String
            Get
                Return CStr(GetValue(BannerTextProperty))
            End Get
            Set(value As String)
                SetValue(BannerTextProperty, value)
            End Set
        End Property

        ''' <summary>The first item shows as soon as there is one.</summary>
        Protected Overrides Sub OnItemsChanged(e As Specialized.NotifyCollectionChangedEventArgs)
            MyBase.OnItemsChanged(e)
            If SelectedIndex < 0 AndAlso Items.Count > 0 Then SelectedIndex = 0
        End Sub

        Private Shared Function BuildTemplate() As ControlTemplate
            Dim shown As New FrameworkElementFactory(GetType(ContentPresenter))
            shown.SetValue(ContentPresenter.ContentProperty, New TemplateBindingExtension(SelectedItemProperty))
            Dim banner As New FrameworkElementFactory(GetType(TextBlock))
            banner.SetValue(TextBlock.TextProperty, New TemplateBindingExtension(BannerTextProperty))
            banner.SetValue(TextBlock.ForegroundProperty, Brushes.White)
            banner.SetValue(TextBlock.BackgroundProperty, MetroWindow.Frozen(New SolidColorBrush(Color.FromArgb(&H99, 0, 0, 0))))
            banner.SetValue(TextBlock.PaddingProperty, New Thickness(10, 6, 10, 6))
            banner.SetValue(TextBlock.TextWrappingProperty, TextWrapping.Wrap)
            banner.SetValue(FrameworkElement.VerticalAlignmentProperty, VerticalAlignment.Bottom)
            Dim layers As New FrameworkElementFactory(GetType(Grid))
            layers.SetValue(Panel.BackgroundProperty, New TemplateBindingExtension(BackgroundProperty))
            layers.AppendChild(shown)
            layers.AppendChild(banner)
            layers.AppendChild(FlipButton("3", HorizontalAlignment.Left, AddressOf BackClicked))
            layers.AppendChild(FlipButton("4", HorizontalAlignment.Right, AddressOf NextClicked))
            Return New ControlTemplate(GetType(FlipView)) With {.VisualTree = layers}
        End Function

        Private Shared Function FlipButton(glyph As String, side As HorizontalAlignment, handler As RoutedEventHandler) As FrameworkElementFactory
            Dim b As New FrameworkElementFactory(GetType(Button))
            b.SetValue(ContentControl.ContentProperty, glyph)
            b.SetValue(Control.FontFamilyProperty, New FontFamily("Marlett"))
            b.SetValue(FrameworkElement.WidthProperty, 30.0)
            b.SetValue(FrameworkElement.HeightProperty, 40.0)
            b.SetValue(FrameworkElement.HorizontalAlignmentProperty, side)
            b.SetValue(FrameworkElement.VerticalAlignmentProperty, VerticalAlignment.Center)
            b.AddHandler(ButtonBase.ClickEvent, handler)
            Return b
        End Function

        Private Shared Sub BackClicked(sender As Object, e As RoutedEventArgs)
            Dim view = DirectCast(DirectCast(sender, FrameworkElement).TemplatedParent, FlipView)
            If view.SelectedIndex > 0 Then view.SelectedIndex -= 1
        End Sub

        Private Shared Sub NextClicked(sender As Object, e As RoutedEventArgs)
            Dim view = DirectCast(DirectCast(sender, FrameworkElement).TemplatedParent, FlipView)
            If view.SelectedIndex < view.Items.Count - 1 Then view.SelectedIndex += 1
        End Sub
    End Class

End Namespace
