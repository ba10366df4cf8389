Option Strict On
Option Explicit On


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TimeScaleWindow
    Inherits MahApps.Metro.Controls.MetroWindow
    Implements System.Windows.Markup.IComponentConnector

    Friend WithEvents MetroWindowTimeScale As Fenvolix.Tools.TimeScaleWindow

    Friend WithEvents TxtCurrentDuration As System.Windows.Controls.TextBlock

    Friend WithEvents numScale As MahApps.Metro.Controls.NumericUpDown

    Friend WithEvents sliderScale As System.Windows.Controls.Slider

    Friend WithEvents TxtPreviewDuration As System.Windows.Controls.TextBlock

    Friend WithEvents SlidesSelector As Fenvolix.Tools.UserControlSlidesSelector

    Friend WithEvents ButtonApply As System.Windows.Controls.Button

    Friend WithEvents ButtonExit As System.Windows.Controls.Button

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
        Dim resourceLocater As System.Uri = New System.Uri("/Fenvolix.Tools;component/windows/metrowindowtimescale.xaml", System.UriKind.Relative)

        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")> _
    Friend Overloads Function _CreateDelegate(ByVal delegateType As System.Type, ByVal handler As String) As System.Delegate
        Return System.Delegate.CreateDelegate(delegateType, Me, handler)
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.MetroWindowTimeScale = CType(target, Fenvolix.Tools.TimeScaleWindow)
            Return
        End If
        If (connectionId = 2) Then
            Me.TxtCurrentDuration = CType(target, System.Windows.Controls.TextBlock)
            Return
        End If
        If (connectionId = 3) Then
            Me.numScale = CType(target, MahApps.Metro.Controls.NumericUpDown)
            Return
        End If
        If (connectionId = 4) Then
            Me.sliderScale = CType(target, System.Windows.Controls.Slider)
            Return
        End If
        If (connectionId = 5) Then
            Me.TxtPreviewDuration = CType(target, System.Windows.Controls.TextBlock)
            Return
        End If
        If (connectionId = 6) Then
            Me.SlidesSelector = CType(target, Fenvolix.Tools.UserControlSlidesSelector)
            Return
        End If
        If (connectionId = 7) Then
            Me.ButtonApply = CType(target, System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 8) Then
            Me.ButtonExit = CType(target, System.Windows.Controls.Button)
            Return
        End If
        Me._contentLoaded = True
    End Sub
End Class
