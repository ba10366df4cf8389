' A small working replacement for MahApps.Metro: TextBoxHelper, the attached command that the
' button of the MetroButtonTextBox style runs.
Imports System.Windows.Input

Namespace MahApps.Metro.Controls

    Public NotInheritable Class TextBoxHelper

        Public Shared ReadOnly ButtonCommandProperty As DependencyProperty = DependencyProperty.RegisterAttached("ButtonCommand", GetType(ICommand), GetType(TextBoxHelper), New PropertyMetadata(Nothing))

        Private Sub New()
        End Sub

        Public Shared Function GetButtonCommand(element As DependencyObject) As ICommand
            Return DirectCast(element.GetValue(ButtonCommandProperty), ICommand)
        End Function

        Public Shared Sub SetButtonCommand(element As DependencyObject, value As ICommand)
            element.SetValue(ButtonCommandProperty, value)
        End Sub
    End Class

End Namespace
