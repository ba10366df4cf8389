' A small working replacement for MahApps.Metro: ToggleSwitch, an on/off switch with a label for each state.
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media

Namespace MahApps.Metro.Controls

    ''' <summary>
    ''' Derives from ToggleButton here, so IsChecked and the Checked and Unchecked events come from
    ''' WPF's ToggleButton; MahApps' own ToggleSwitch is a HeaderedContentControl with its own
    ''' IsChecked property.
    ''' </summary>
    Public Class ToggleSwitch
        Inherits ToggleButton

        Public Shared ReadOnly OnLabelProperty As DependencyProperty = DependencyProperty.Register("OnLabel", GetType(String), GetType(ToggleSwitch),
            New PropertyMetadata("On", Sub(d, e) DirectCast(d, ToggleSwitch).UpdateVisual()))
        Public Shared ReadOnly OffLabelProperty As DependencyProperty = DependencyProperty.Register("OffLabel", GetType(String), GetType(ToggleSwitch),
            New PropertyMetadata("Off", Sub(d, e) DirectCast(d, ToggleSwitch).UpdateVisual()))

        Private ReadOnly track As New Border With {.Width = 40, .Height = 20, .CornerRadius = New CornerRadius(10),
                                                   .BorderThickness = New Thickness(1), .BorderBrush = Brushes.Gray}
        Private ReadOnly thumb As New Border With {.Width = 12, .Height = 12, .CornerRadius = New CornerRadius(6), .Margin = New Thickness(3, 0, 3, 0)}
        Private ReadOnly label As New TextBlock With {.Margin = New Thickness(6, 0, 0, 0), .VerticalAlignment = VerticalAlignment.Center}

        Public Sub New()
            track.Child = thumb
            Dim face As New StackPanel With {.Orientation = Orientation.Horizontal, .Background = Brushes.Transparent}
            face.Children.Add(track)
            face.Children.Add(label)
            Content = face
            ' The switch draws itself through its content, without the button's chrome.
            Template = New ControlTemplate(GetType(ToggleSwitch)) With {.VisualTree = New FrameworkElementFactory(GetType(ContentPresenter))}
            UpdateVisual()
        End Sub

        Public Property OnLabel As String
            Get
                Return CStr(GetValue(OnLabelProperty))
            End Get
            Set(value As String)
                SetValue(OnLabelProperty, value)
            End Set
        End Property

        Public Property OffLabel As String
            Get
                Return CStr(GetValue(OffLabelProperty))
            End Get
            Set(value As String)
                SetValue(OffLabelProperty, value)
            End Set
        End Property

        Protected Overrides Sub OnChecked(e As RoutedEventArgs)
            UpdateVisual()
            MyBase.OnChecked(e)
        End Sub

        Protected Overrides Sub OnUnchecked(e As RoutedEventArgs)
            UpdateVisual()
            MyBase.OnUnchecked(e)
        End Sub

        Protected Overrides Sub OnIndeterminate(e As RoutedEventArgs)
            UpdateVisual()
            MyBase.OnIndeterminate(e)
        End Sub

        Private Sub UpdateVisual()
            Dim isOn As Boolean = IsChecked.GetValueOrDefault()
            thumb.HorizontalAlignment = If(isOn, HorizontalAlignment.Right, HorizontalAlignment.Left)
            thumb.Background = If(isOn, Brushes.White, Brushes.Gray)
            track.Background = If(isOn, MetroWindow.AccentBrush, Brushes.Transparent)
            label.Text = If(isOn, OnLabel, OffLabel)
        End Sub
    End Class

End Namespace
