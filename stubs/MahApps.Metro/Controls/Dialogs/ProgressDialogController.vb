' A small working replacement for MahApps.Metro: ProgressDialogController, which updates and closes
' a progress dialog from any thread.
Namespace MahApps.Metro.Controls.Dialogs

    Public Class ProgressDialogController

        Private ReadOnly dialog As MetroDialog
        ' Indeterminate until the first SetProgress gives it a value between Minimum and Maximum.
        Private ReadOnly bar As New ProgressBar With {.Minimum = 0, .Maximum = 1, .Height = 8, .IsIndeterminate = True, .Margin = New Thickness(0, 0, 0, 10)}
        Private canceled As Boolean

        Friend Sub New(window As MetroWindow, title As String, message As String, isCancelable As Boolean, settings As MetroDialogSettings)
            dialog = New MetroDialog(window, title, message, settings)
            dialog.Body.Children.Add(bar)
            If isCancelable Then
                Dim cancel As Button = Nothing
                Dim doCancel As Action = Sub()
                                             canceled = True
                                             cancel.IsEnabled = False
                                         End Sub
                cancel = dialog.AddButton(settings.NegativeButtonText, doCancel)
                dialog.OnEscape = doCancel
            End If
            dialog.Show()
        End Sub

        ''' <summary>True once the user pressed the dialog's cancel button.</summary>
        Public ReadOnly Property IsCanceled As Boolean
            Get
                Return canceled
            End Get
        End Property

        Public Property Minimum As Double
            Get
                Return Read(Function() bar.Minimum)
            End Get
            Set(value As Double)
                Ui(Sub() bar.Minimum = value)
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return Read(Function() bar.Maximum)
            End Get
            Set(value As Double)
                Ui(Sub() bar.Maximum = value)
            End Set
        End Property

        ''' <summary>
        ''' Values outside Minimum and Maximum are not rejected here, and the ProgressBar clamps
        ''' them instead, unlike MahApps.Metro, which throws ArgumentOutOfRangeException for such a
        ''' value.
        ''' </summary>
        Public Sub SetProgress(value As Double)
            Ui(Sub()
                   bar.IsIndeterminate = False
                   bar.Value = value
               End Sub)
        End Sub

        Public Sub SetMessage(message As String)
            Ui(Sub() dialog.Message.Text = message)
        End Sub

        Public Function CloseAsync() As Task
            Return Read(Function() dialog.CloseAsync())
        End Function

        Private Sub Ui(action As Action)
            dialog.Dispatcher.Invoke(action)
        End Sub

        Private Function Read(Of T)(getter As Func(Of T)) As T
            Return dialog.Dispatcher.Invoke(getter)
        End Function
    End Class

End Namespace
