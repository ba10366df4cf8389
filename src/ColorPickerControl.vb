Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Picks a colour with red, green and blue sliders over a swatch. Setting SelectedColor moves the
''' sliders; each change of the colour raises SelectedColorChanged.
''' </summary>
Public Class ColorPickerControl
    Inherits UserControl

    Public Event SelectedColorChanged As RoutedPropertyChangedEventHandler(Of Media.Color)

    Private ReadOnly Swatch As New Border With {.Height = 48, .BorderBrush = Media.Brushes.Gray, .BorderThickness = New Thickness(1)}
    ''' <summary>
    ''' Index 0, 1 and 2 hold red, green and blue; ShowColor and Slider_ValueChanged depend on that
    ''' order.
    ''' </summary>
    Private ReadOnly Sliders As Slider() = {New Slider With {.ToolTip = "R"}, New Slider With {.ToolTip = "G"}, New Slider With {.ToolTip = "B"}}
    Private m_Color As Media.Color = Media.Colors.Black
    ''' <summary>
    ''' Set while ShowColor writes the sliders. Each write raises ValueChanged, and without this
    ''' guard the handler would build a colour from half-updated sliders, such as the new red with
    ''' the old green and blue, and raise SelectedColorChanged for it.
    ''' </summary>
    Private ShowingColor As Boolean

    Public Sub New()
        Dim panel As New StackPanel With {.Width = 256}
        panel.Children.Add(Swatch)
        For Each s As Slider In Sliders
            ' With the default minimum of 0 and tick step of 1, snapping keeps every value a whole
            ' number from 0 to 255, so the CByte calls in Slider_ValueChanged never overflow.
            s.Maximum = 255
            s.IsSnapToTickEnabled = True
            s.Margin = New Thickness(0, 8, 0, 0)
            AddHandler s.ValueChanged, AddressOf Slider_ValueChanged
            panel.Children.Add(s)
        Next
        Content = panel
        ShowColor()
    End Sub

    Public Property SelectedColor As Media.Color
        Get
            Return m_Color
        End Get
        Set(value As Media.Color)
            Dim oldColor As Media.Color = m_Color
            m_Color = value
            ShowColor()
            ' The sliders and swatch are redrawn on every set, but the event fires only when the
            ' colour really changed.
            If oldColor <> value Then RaiseEvent SelectedColorChanged(Me, New RoutedPropertyChangedEventArgs(Of Media.Color)(oldColor, value))
        End Set
    End Property

    Private Sub ShowColor()
        ShowingColor = True
        Sliders(0).Value = m_Color.R
        Sliders(1).Value = m_Color.G
        Sliders(2).Value = m_Color.B
        ShowingColor = False
        Swatch.Background = New Media.SolidColorBrush(m_Color)
    End Sub

    Private Sub Slider_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double))
        If Not ShowingColor Then SelectedColor = Media.Color.FromRgb(CByte(Sliders(0).Value), CByte(Sliders(1).Value), CByte(Sliders(2).Value))
    End Sub
End Class
