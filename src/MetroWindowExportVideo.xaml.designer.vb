<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportVideoWindow
    Inherits MahApps.Metro.Controls.MetroWindow

    Implements System.Windows.Markup.IComponentConnector

    Friend WithEvents MetroWindowExportVideo As Global.Fenvolix.Tools.ExportVideoWindow
    Friend WithEvents ComboBoxPreset As System.Windows.Controls.ComboBox
    Friend WithEvents ComboBoxVertResolution As System.Windows.Controls.ComboBox
    Friend WithEvents ComboBoxFramesPerSecond As System.Windows.Controls.ComboBox
    Friend WithEvents SliderQuality As System.Windows.Controls.Slider
    Friend WithEvents NumDefaultSlideDuration As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents CheckBoxUseTimingsAndNarrations As System.Windows.Controls.CheckBox
    Friend WithEvents ButtonExportVideo As System.Windows.Controls.Button
    Friend WithEvents ButtonExit As System.Windows.Controls.Button

    Private _contentLoaded As Boolean

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")> _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Dim resourceLocater As System.Uri = New System.Uri("/Fenvolix.Tools;component/windows/metrowindowexportvideo.xaml", System.UriKind.Relative)

#ExternalSource("..\..\Windows\MetroWindowExportVideo.xaml", 1)
        System.Windows.Application.LoadComponent(Me, resourceLocater)

#End ExternalSource
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes"), _
     Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity"), _
     Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1800:DoNotCastUnnecessarily")> _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect

        If (connectionId = 1) Then
            Me.MetroWindowExportVideo = CType(target, Global.Fenvolix.Tools.ExportVideoWindow)
            Return
        End If
        If (connectionId = 2) Then
            Me.ComboBoxPreset = CType(target, System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 3) Then
            Me.ComboBoxVertResolution = CType(target, System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 4) Then
            Me.ComboBoxFramesPerSecond = CType(target, System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 5) Then
            Me.SliderQuality = CType(target, System.Windows.Controls.Slider)
            Return
        End If
        If (connectionId = 6) Then
            Me.NumDefaultSlideDuration = CType(target, MahApps.Metro.Controls.NumericUpDown)
            Return
        End If
        If (connectionId = 7) Then
            Me.CheckBoxUseTimingsAndNarrations = CType(target, System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 8) Then
            Me.ButtonExportVideo = CType(target, System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 9) Then
            Me.ButtonExit = CType(target, System.Windows.Controls.Button)
            Return
        End If
        Me._contentLoaded = True
    End Sub

End Class
