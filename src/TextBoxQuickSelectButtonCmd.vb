' Implements a command that shows a Yes/No help message box and opens an external documentation
' page in the shell only when the user answers Yes.
Imports System.Windows.Input

Public Class TextBoxQuickSelectButtonCmd
    Implements ICommand

    ''' <summary>
    ''' Always returns True, so bound controls stay enabled and CanExecuteChanged is never raised.
    ''' </summary>
    Public Function CanExecute(ByVal parameter As Object) As Boolean Implements ICommand.CanExecute
        Return True
    End Function
    Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged

    Public Sub Execute(ByVal parameter As Object) Implements ICommand.Execute
        Dim msgResult As MsgBoxResult = MsgBox(My.Resources.MetroWindowAlignmentToolHelpText, MsgBoxStyle.YesNo, "Fenvolix Tools" & My.Resources.TextHelp)
        ' A No answer ends the command without further action.
        If msgResult = MsgBoxResult.Yes Then
            System.Diagnostics.Process.Start("http://msdn.microsoft.com/zh-cn/library/vstudio/swf8kaxw(v=vs.100).aspx")
        End If
    End Sub
End Class
