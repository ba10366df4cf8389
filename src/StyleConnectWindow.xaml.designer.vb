Option Strict On
Option Explicit On


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class StyleConnectWindow
    Inherits MahApps.Metro.Controls.MetroWindow
    Implements System.Windows.Markup.IComponentConnector
    Implements System.Windows.Markup.IStyleConnector

    Friend WithEvents MetroWindowTutorials As Fenvolix.Tools.StyleConnectWindow

    Friend WithEvents TabCategory As System.Windows.Controls.TabControl

    Friend WithEvents ListBoxAll As System.Windows.Controls.ListBox

    Private _contentLoaded As Boolean

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")> _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Dim resourceLocater As System.Uri = New System.Uri("/Fenvolix.Tools;component/windows/metrowindowtutorials.xaml", System.UriKind.Relative)

        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.MetroWindowTutorials = CType(target, Fenvolix.Tools.StyleConnectWindow)
            Return
        End If
        If (connectionId = 5) Then
            Me.TabCategory = CType(target, System.Windows.Controls.TabControl)
            Return
        End If
        If (connectionId = 6) Then
            Me.ListBoxAll = CType(target, System.Windows.Controls.ListBox)
            Return
        End If
        Me._contentLoaded = True
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub System_Windows_Markup_IStyleConnector_Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IStyleConnector.Connect
        If (connectionId = 2) Then
            AddHandler CType(target, System.Windows.Controls.Image).MouseLeftButtonDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.JumpToUrl)
        End If
        If (connectionId = 3) Then
            AddHandler CType(target, System.Windows.Controls.TextBlock).MouseLeftButtonDown, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.JumpToUrl)
        End If
        If (connectionId = 4) Then
            AddHandler CType(target, System.Windows.Controls.TextBox).MouseDoubleClick, New System.Windows.Input.MouseButtonEventHandler(AddressOf Me.TextBoxCoupon_MouseDoubleClick)
        End If
    End Sub
End Class
