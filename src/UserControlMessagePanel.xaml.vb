' Shows a message banner whose visibility is animated. Assigning Message stores the text in a
' dependency property, raises PropertyChanged and starts either the show or the hide storyboard
' from the control's resources, depending on whether the text is empty. SetMessage and
' CloseMessage are shortcuts that assign Message. MessageBackground holds the banner brush and is
' transparent by default. Only assignments made through the Message property setter raise
' PropertyChanged and run a storyboard. Values that WPF applies directly to the dependency
' property, such as bindings or styles, do not pass through the setter.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Threading
Imports System.Windows.Media.Animation

''' <summary>
''' Interaction logic for UserControlMessagePanel.xaml
''' </summary>
Partial Public Class MessageBanner
    Implements INotifyPropertyChanged

#Region "Dependency Properties"

#Region "Message"
    ''' <summary>
    ''' Starts as an empty string, so the banner counts as hidden until a message is set.
    ''' </summary>
    Public Shared ReadOnly MessageProperty As DependencyProperty = DependencyProperty.Register("Message",
                                                                                        GetType(String),
                                                                                        GetType(MessageBanner),
                                                                                        New PropertyMetadata(String.Empty))

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Property Message() As String
        Get
            Return GetValue(MessageProperty)
        End Get
        Set(ByVal value As String)
            SetValue(MessageProperty, value)
            Call RaisePropertyChanged("Message")
            ' This runs after SetValue, so the storyboard choice sees the new text.
            Call BeginMessageStoryBoard()
        End Set
    End Property
#End Region

#Region "MessageBackground"
    Public Shared ReadOnly MessageBackgroundProperty As DependencyProperty = DependencyProperty.Register("MessageBackground",
                                                                                        GetType(Media.Brush),
                                                                                        GetType(MessageBanner),
                                                                                        New PropertyMetadata(Media.Brushes.Transparent))


    Public Property MessageBackground() As Media.Brush
        Get
            Return GetValue(MessageBackgroundProperty)
        End Get
        Set(ByVal value As Media.Brush)
            SetValue(MessageBackgroundProperty, value)
            Call RaisePropertyChanged("MessageBackground")
        End Set
    End Property

#End Region

#End Region

    Public Sub SetMessage(ByVal message As String)
        Me.Message = message
    End Sub

    Public Sub CloseMessage()
        ' An empty string makes BeginMessageStoryBoard pick the hide animation.
        Me.Message = ""
    End Sub

    Private Sub BeginMessageStoryBoard()
        Try
            Dim storyboard As Storyboard
            ' In VB, Len returns 0 for Nothing as well as for "", so a null message also hides the
            ' banner.
            If Len(Me.Message) = 0 Then
                storyboard = Me.Resources("StoryboardHideMessage")
                storyboard.Begin()
            Else
                storyboard = Me.Resources("StoryboardShowMessage")
                storyboard.Begin()
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
