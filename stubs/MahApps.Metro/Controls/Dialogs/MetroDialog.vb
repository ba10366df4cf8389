' A small working replacement for MahApps.Metro: the band a dialog shows across its window, with a
' title, a message, rows of its own and buttons.
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation

Namespace MahApps.Metro.Controls.Dialogs

    Friend Class MetroDialog
        Inherits Border

        Friend ReadOnly Body As New StackPanel With {.MaxWidth = 600}
        Friend ReadOnly Message As New TextBlock With {.TextWrapping = TextWrapping.Wrap, .FontSize = 15}
        Friend ReadOnly Settings As MetroDialogSettings
        ''' <summary>What the Escape key does, if anything.</summary>
        Friend OnEscape As Action

        Private ReadOnly owner As MetroWindow
        Private ReadOnly buttons As New StackPanel With {.Orientation = Orientation.Horizontal, .HorizontalAlignment = HorizontalAlignment.Right}
        Private closing As Task

        Friend Sub New(owner As MetroWindow, title As String, message As String, settings As MetroDialogSettings)
            Me.owner = owner
            Me.Settings = settings
            VerticalAlignment = VerticalAlignment.Center
            Padding = New Thickness(20)
            If settings.ColorScheme = MetroDialogColorScheme.Accented Then
                Background = MetroWindow.AccentBrush
                TextElement.SetForeground(Me, Brushes.White)
            Else
                Background = If(owner.Background, SystemColors.WindowBrush)
            End If
            Body.Children.Add(New TextBlock With {.Text = title, .FontSize = 24, .TextWrapping = TextWrapping.Wrap})
            Me.Message.Text = message
            Dim scroller As New ScrollViewer With {.Content = Me.Message, .VerticalScrollBarVisibility = ScrollBarVisibility.Auto, .Margin = New Thickness(0, 10, 0, 10)}
            If settings.MaximumBodyHeight > 0 Then scroller.MaxHeight = settings.MaximumBodyHeight
            Body.Children.Add(scroller)
            Child = Body
            AddHandler PreviewKeyDown, Sub(sender As Object, e As KeyEventArgs)
                                           If e.Key = Key.Escape AndAlso OnEscape IsNot Nothing Then OnEscape() : e.Handled = True
                                       End Sub
        End Sub

        Friend Function AddButton(text As String, click As Action) As Button
            Dim b As New Button With {.Content = text, .MinWidth = 80, .Margin = New Thickness(6, 0, 0, 0), .Padding = New Thickness(10, 4, 10, 4)}
            AddHandler b.Click, Sub() click()
            buttons.Children.Add(b)
            Return b
        End Function

        Friend Sub Show()
            Body.Children.Add(buttons)
            owner.AddDialog(Me)
            If Settings.AnimateShow Then BeginAnimation(OpacityProperty, New DoubleAnimation(0.0, 1.0, TimeSpan.FromMilliseconds(200)))
        End Sub

        ''' <summary>Takes the dialog off its window (after fading it out if asked); closing twice is one close.</summary>
        Friend Function CloseAsync() As Task
            If closing IsNot Nothing Then Return closing
            IsHitTestVisible = False
            Dim closed As New TaskCompletionSource(Of Object)(TaskCreationOptions.RunContinuationsAsynchronously)
            closing = closed.Task
            If Settings.AnimateHide Then
                Dim fade As New DoubleAnimation(0.0, TimeSpan.FromMilliseconds(200))
                AddHandler fade.Completed, Sub()
                                               owner.RemoveDialog(Me)
                                               closed.TrySetResult(Nothing)
                                           End Sub
                BeginAnimation(OpacityProperty, fade)
            Else
                owner.RemoveDialog(Me)
                closed.TrySetResult(Nothing)
            End If
            Return closing
        End Function
    End Class

End Namespace
