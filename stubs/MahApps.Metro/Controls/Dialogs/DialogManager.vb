' A small working replacement for MahApps.Metro: DialogManager, which shows message and progress
' dialogs over a MetroWindow.
Imports System.Runtime.CompilerServices

Namespace MahApps.Metro.Controls.Dialogs

    Public Module DialogManager

        ''' <summary>Shows the message with its buttons; the task ends with the button pressed, once the dialog is gone.</summary>
        <Extension()>
        Public Function ShowMessageAsync(window As MetroWindow, title As String, message As String,
                                         Optional style As MessageDialogStyle = MessageDialogStyle.Affirmative,
                                         Optional settings As MetroDialogSettings = Nothing) As Task(Of MessageDialogResult)
            Return window.Dispatcher.Invoke(New Func(Of Task(Of MessageDialogResult))(Function() ShowMessage(window, title, message, style, settings)))
        End Function

        ''' <summary>Shows a progress dialog and hands back the controller that updates and closes it.</summary>
        <Extension()>
        Public Function ShowProgressAsync(window As MetroWindow, title As String, message As String,
                                          Optional isCancelable As Boolean = False,
                                          Optional settings As MetroDialogSettings = Nothing) As Task(Of ProgressDialogController)
            Return window.Dispatcher.Invoke(New Func(Of Task(Of ProgressDialogController))(
                Function() Task.FromResult(New ProgressDialogController(window, title, message, isCancelable, If(settings, window.MetroDialogOptions)))))
        End Function

        Private Function ShowMessage(window As MetroWindow, title As String, message As String, style As MessageDialogStyle, settings As MetroDialogSettings) As Task(Of MessageDialogResult)
            Dim dialog As New MetroDialog(window, title, message, If(settings, window.MetroDialogOptions))
            Dim answer As New TaskCompletionSource(Of MessageDialogResult)(TaskCreationOptions.RunContinuationsAsynchronously)
            Dim choose As Action(Of MessageDialogResult) = Async Sub(result As MessageDialogResult)
                                                                Await dialog.CloseAsync()
                                                                answer.TrySetResult(result)
                                                            End Sub
            Dim affirmative = dialog.AddButton(dialog.Settings.AffirmativeButtonText, Sub() choose(MessageDialogResult.Affirmative))
            ' Only AffirmativeAndNegative adds a second button here, and any other style shows the
            ' affirmative button alone, whereas MahApps also adds the negative and auxiliary
            ' buttons that the style names.
            If style = MessageDialogStyle.AffirmativeAndNegative Then
                dialog.AddButton(dialog.Settings.NegativeButtonText, Sub() choose(MessageDialogResult.Negative))
                dialog.OnEscape = Sub() choose(MessageDialogResult.Negative)
            End If
            AddHandler affirmative.Loaded, Sub() affirmative.Focus()
            dialog.Show()
            Return answer.Task
        End Function

    End Module

End Namespace
