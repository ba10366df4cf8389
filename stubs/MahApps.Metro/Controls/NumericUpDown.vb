' A small working replacement for MahApps.Metro: NumericUpDown, a number box with up/down buttons
' that keeps its Value within Minimum and Maximum and steps it by Interval.
Imports System.Globalization
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media

Namespace MahApps.Metro.Controls

    ''' <summary>
    ''' Only the buttons, the Up and Down keys and typed text change the value here, and the mouse
    ''' wheel does nothing, unlike MahApps.Metro's NumericUpDown, which steps on the wheel by
    ''' default.
    ''' </summary>
    Public Class NumericUpDown
        Inherits UserControl

        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Double?), GetType(NumericUpDown),
            New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf ValuePropertyChanged, AddressOf CoerceIntoRange))
        Public Shared ReadOnly MinimumProperty As DependencyProperty = DependencyProperty.Register("Minimum", GetType(Double), GetType(NumericUpDown),
            New PropertyMetadata(Double.MinValue, Sub(d, e) d.CoerceValue(ValueProperty)))
        Public Shared ReadOnly MaximumProperty As DependencyProperty = DependencyProperty.Register("Maximum", GetType(Double), GetType(NumericUpDown),
            New PropertyMetadata(Double.MaxValue, Sub(d, e) d.CoerceValue(ValueProperty)))
        Public Shared ReadOnly IntervalProperty As DependencyProperty = DependencyProperty.Register("Interval", GetType(Double), GetType(NumericUpDown), New PropertyMetadata(1.0))
        Public Shared ReadOnly ValueChangedEvent As RoutedEvent = EventManager.RegisterRoutedEvent("ValueChanged", RoutingStrategy.Bubble,
            GetType(RoutedPropertyChangedEventHandler(Of Double?)), GetType(NumericUpDown))

        Private ReadOnly box As New TextBox With {.VerticalContentAlignment = VerticalAlignment.Center, .MinHeight = 24}

        Public Sub New()
            Dim up = StepButton("5", 1), down = StepButton("6", -1)
            Dim face As New DockPanel
            DockPanel.SetDock(down, Dock.Right)
            DockPanel.SetDock(up, Dock.Right)
            face.Children.Add(down)
            face.Children.Add(up)
            face.Children.Add(box)
            Content = face
            AddHandler box.LostKeyboardFocus, Sub() Commit()
            AddHandler box.PreviewKeyDown, AddressOf BoxKeyDown
        End Sub

        Public Property Value As Double?
            Get
                Return CType(GetValue(ValueProperty), Double?)
            End Get
            Set(value As Double?)
                SetValue(ValueProperty, value)
            End Set
        End Property

        Public Property Minimum As Double
            Get
                Return CDbl(GetValue(MinimumProperty))
            End Get
            Set(value As Double)
                SetValue(MinimumProperty, value)
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return CDbl(GetValue(MaximumProperty))
            End Get
            Set(value As Double)
                SetValue(MaximumProperty, value)
            End Set
        End Property

        Public Property Interval As Double
            Get
                Return CDbl(GetValue(IntervalProperty))
            End Get
            Set(value As Double)
                SetValue(IntervalProperty, value)
            End Set
        End Property

        Public Custom Event ValueChanged As RoutedPropertyChangedEventHandler(Of Double?)
            AddHandler(value As RoutedPropertyChangedEventHandler(Of Double?))
                Me.AddHandler(ValueChangedEvent, value)
            End AddHandler
            RemoveHandler(value As RoutedPropertyChangedEventHandler(Of Double?))
                Me.RemoveHandler(ValueChangedEvent, value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double?))
                Me.RaiseEvent(e)
            End RaiseEvent
        End Event

        Private Shared Function CoerceIntoRange(d As DependencyObject, value As Object) As Object
            If value Is Nothing Then Return Nothing
            Dim n = DirectCast(d, NumericUpDown)
            Return Math.Max(n.Minimum, Math.Min(n.Maximum, CDbl(value)))
        End Function

        Private Shared Sub ValuePropertyChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim n = DirectCast(d, NumericUpDown)
            n.ShowValue()
            n.RaiseEvent(New RoutedPropertyChangedEventArgs(Of Double?)(CType(e.OldValue, Double?), CType(e.NewValue, Double?), ValueChangedEvent))
        End Sub

        Private Function StepButton(glyph As String, direction As Integer) As RepeatButton
            ' Each repeat steps by exactly Interval here, while MahApps.Metro by default speeds up
            ' the step as a button is held.
            Dim b As New RepeatButton With {.Content = glyph, .FontFamily = New FontFamily("Marlett"), .Width = 22, .Focusable = False}
            AddHandler b.Click, Sub() StepBy(direction)
            Return b
        End Function

        Private Sub BoxKeyDown(sender As Object, e As KeyEventArgs)
            Select Case e.Key
                Case Key.Enter : Commit()
                Case Key.Up : StepBy(1)
                Case Key.Down : StepBy(-1)
                Case Else : Return
            End Select
            e.Handled = True
        End Sub

        ''' <summary>
        ''' Takes what was typed first, so a step starts from the number the user sees. The sum is
        ''' rounded to 10 decimals so steps of 0.1 give 0.3, not 0.30000000000000004.
        ''' </summary>
        Private Sub StepBy(direction As Integer)
            Commit()
            Value = Math.Round(If(Value, 0.0) + direction * Interval, 10)
        End Sub

        ''' <summary>
        ''' An empty box clears the value; text that is no number brings the current value back.
        ''' Text the user left as shown changes nothing.
        ''' </summary>
        Private Sub Commit()
            Dim typed As Double
            If box.Text = Shown() Then Return
            If box.Text.Trim() = "" Then
                Value = Nothing
            ElseIf Double.TryParse(box.Text, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, typed) Then
                Value = typed
            End If
            ShowValue()
        End Sub

        Private Sub ShowValue()
            box.Text = Shown()
        End Sub

        Private Function Shown() As String
            Return If(Value.HasValue, Value.Value.ToString(CultureInfo.CurrentCulture), "")
        End Function
    End Class

End Namespace
