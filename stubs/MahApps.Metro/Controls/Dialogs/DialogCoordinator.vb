' A small working replacement for MahApps.Metro: DialogCoordinator, which shows dialogs over the
' MetroWindow given as the context.
Namespace MahApps.Metro.Controls.Dialogs

    Public Interface IDialogCoordinator
        Function ShowMessageAsync(context As Object, title As String, message As String,
                                  Optional style As MessageDialogStyle = MessageDialogStyle.Affirmative,
                                  Optional settings As MetroDialogSettings = Nothing) As Task(Of MessageDialogResult)
        Function ShowProgressAsync(context As Object, title As String, message As String,
                                   Optional isCancelable As Boolean = False,
                                   Optional settings As MetroDialogSettings = Nothing) As Task(Of ProgressDialogController)
    End Interface

    Public Class DialogCoordinator
        Implements IDialogCoordinator

        Public Shared ReadOnly Instance As IDialogCoordinator = New DialogCoordinator()

        Public Function ShowMessageAsync(context As Object, title As String, message As String,
                                         Optional style As MessageDialogStyle = MessageDialogStyle.Affirmative,
                                         Optional settings As MetroDialogSettings = Nothing) As Task(Of MessageDialogResult) Implements IDialogCoordinator.ShowMessageAsync
            ' Here the context must itself be the MetroWindow, or DirectCast throws; MahApps
            ' instead looks up a context registered through DialogParticipation.
            Return DialogManager.ShowMessageAsync(DirectCast(context, MetroWindow), title, message, style, settings)
        End Function

        Public Function ShowProgressAsync(context As Object, title As String, message As String,
                                          Optional isCancelable As Boolean = False,
                                          Optional settings As MetroDialogSettings = Nothing) As Task(Of ProgressDialogController) Implements IDialogCoordinator.ShowProgressAsync
            Return DialogManager.ShowProgressAsync(DirectCast(context, MetroWindow), title, message, isCancelable, settings)
        End Function
    End Class

End Namespace
