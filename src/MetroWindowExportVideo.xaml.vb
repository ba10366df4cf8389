' Exports the active PowerPoint presentation to a video file chosen through a save dialog, using
' resolution, frame rate and quality controls that four presets can fill. Three fixed presets and
' a user preset read from stored settings make up the list. Picking a preset copies its values
' into the controls, and changing a control selects the matching preset or falls back to the user
' slot. Two flags stop those two handlers from triggering each other. Settings are stored on close
' only once the export button has been clicked.
Imports mahApps.Metro
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports System.IO

Public Class ExportVideoWindow
    Private app_Sec As String = "ExportVideo"
    Private Pres As Presentation

    ''' <summary>
    ''' List positions match ComboBoxPreset indexes, and position 3 is the user preset.
    ''' </summary>
    Private Presets As New List(Of ExportVideoPreset)
    ''' <summary>
    ''' Set at the start of the export click, so settings are saved even if the save dialog is then
    ''' cancelled.
    ''' </summary>
    Private CanSaveSettings As Boolean = False
    ''' <summary>
    ''' True while code sets the preset combo, so ComboBoxPreset_SelectionChanged does not reload
    ''' controls.
    ''' </summary>
    Private IsSystemChangePreset As Boolean = False
    ''' <summary>
    ''' True while a preset is being loaded, so UserSettingsChanged does not reselect a preset.
    ''' </summary>
    Private IsSystemChangeSettings As Boolean = False

#Region "Initialize Form"
    Private Sub MetroWindowExportVideo_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        Pres = Application.GetActiveInstance.ActivePresentation
        ' "3,1,100" is used when no user preset has been stored yet.
        Dim userPreset As String = GetSetting("Fenvolix Tools", app_Sec, "UserPreset", "3,1,100")

        Presets.Add(New ExportVideoPreset(0, 1, 100))
        Presets.Add(New ExportVideoPreset(1, 1, 100))
        Presets.Add(New ExportVideoPreset(2, 1, 100))
        Presets.Add(ExportVideoPreset.FromString(userPreset))

        NumDefaultSlideDuration.Value = CDbl(GetSetting("Fenvolix Tools", app_Sec, "DefaultSlideDuration", 5))
        CheckBoxUseTimingsAndNarrations.IsChecked = CBool(GetSetting("Fenvolix Tools", app_Sec, "UseTimingsAndNarrations", True))
        ' Setting SelectedIndex raises SelectionChanged, which loads that preset into the
        ' controls; the default is preset 2.
        ComboBoxPreset.SelectedIndex = CInt(GetSetting("Fenvolix Tools", app_Sec, "Preset", 2))
    End Sub
#End Region

#Region "Handle Form Close To save Settings"
    Private Sub FormOneKeyVideo_FormClosing() Handles Me.Closed
        If CanSaveSettings Then
            SaveSetting("Fenvolix Tools", app_Sec, "DefaultSlideDuration", CStr(NumDefaultSlideDuration.Value))
            SaveSetting("Fenvolix Tools", app_Sec, "UseTimingsAndNarrations", CStr(CheckBoxUseTimingsAndNarrations.IsChecked))
            'User Preset Setting
            If ComboBoxPreset.SelectedIndex = 3 Then
                ' The user preset is stored only while the user slot is selected, so it holds the
                ' current control values.
                SaveSetting("Fenvolix Tools", app_Sec, "UserPreset", GetUserSettings.ToString)
            End If

            'Last Selected Preset
            SaveSetting("Fenvolix Tools", app_Sec, "Preset", CStr(ComboBoxPreset.SelectedIndex))
        End If
    End Sub
#End Region

#Region "Handle CreateVideo Button click"
    Private Sub ButtonCreatVideo_Click(sender As Object, e As EventArgs) Handles ButtonExportVideo.Click
        CanSaveSettings = True
        Dim _defaultPath As String
        Dim _defaultFileName As String
        ' IIf evaluates both resources and picks one filter by the host version number.
        Dim _fileFilter As String = IIf(Pres.Application.Version > 14, My.Resources.MetroWindowExportVideoFilter13, My.Resources.MetroWindowExportVideoFilter10)

        If Pres.Path = "" Then
            _defaultPath = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Else
            _defaultPath = Pres.Path
        End If
        _defaultFileName = IO.Path.GetFileNameWithoutExtension(Pres.Name)

        With New System.Windows.Forms.SaveFileDialog
            .Title = My.Resources.TextSaveAs
            .InitialDirectory = _defaultPath
            .FileName = _defaultFileName
            .Filter = _fileFilter

            If .ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                Dim _videoPath As String = .FileName

                ' Any existing file at the chosen path is deleted before the export starts.
                If File.Exists(_videoPath) Then File.Delete(_videoPath)

                ' Val reads the leading number of the combo text, so text such as "1080p" gives
                ' 1080.
                Pres.CreateVideo(_videoPath,
                    CheckBoxUseTimingsAndNarrations.IsChecked,
                    NumDefaultSlideDuration.Value,
                    Val(ComboBoxVertResolution.Text),
                    Val(ComboBoxFramesPerSecond.Text),
                    SliderQuality.Value)

                Me.Close()
            End If
        End With
    End Sub
#End Region

    Private Sub ComboBoxPreset_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles ComboBoxPreset.SelectionChanged
        If Not IsSystemChangePreset Then
            IsSystemChangeSettings = True
            ' Presets hold combo indexes, not resolution or frame-rate values.
            LoadPresetSettings(ComboBoxPreset.SelectedIndex)
            IsSystemChangeSettings = False
        End If
    End Sub

    Private Sub LoadPresetSettings(PresetIndex As Integer)
        Dim selectedPreset As ExportVideoPreset = Presets.Item(PresetIndex)
        ComboBoxVertResolution.SelectedIndex = selectedPreset.VertResolution
        ComboBoxFramesPerSecond.SelectedIndex = selectedPreset.FramesPerSecond
        SliderQuality.Value = selectedPreset.Quality
    End Sub

    Private Function GetUserSettings() As ExportVideoPreset
        Return New ExportVideoPreset(ComboBoxVertResolution.SelectedIndex, ComboBoxFramesPerSecond.SelectedIndex, SliderQuality.Value)
    End Function

    Private Sub UserSettingsChanged() Handles ComboBoxVertResolution.SelectionChanged, ComboBoxFramesPerSecond.SelectionChanged, SliderQuality.ValueChanged
        If Not IsSystemChangeSettings Then
            Dim _userPreset As ExportVideoPreset = GetUserSettings()
            ' FindIndex uses the overridden Equals; for example, controls at 0, 1 and 100 match
            ' preset 0.
            Dim _fileterPresetIndex As Long = Presets.FindIndex(Function(preset As ExportVideoPreset) preset.Equals(_userPreset))

            IsSystemChangePreset = True
            If _fileterPresetIndex > -1 Then
                ComboBoxPreset.SelectedIndex = _fileterPresetIndex
            Else
                ' With no match, the user slot is selected, and the flag keeps its stored values
                ' from overwriting the controls.
                ComboBoxPreset.SelectedIndex = 3
            End If
            IsSystemChangePreset = False
        End If
    End Sub

    Private Sub ButtonExit_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles ButtonExit.Click
        Me.Close()
    End Sub

End Class

Public Class ExportVideoPreset
    Public Property VertResolution As Long
    Public Property FramesPerSecond As Long
    Public Property Quality As Long

    Public Sub New(VertResolution As Long, FramesPerSecond As Long, Quality As Long)
        Me.FramesPerSecond = FramesPerSecond
        Me.Quality = Quality
        Me.VertResolution = VertResolution
    End Sub

    ''' <summary>
    ''' The string must split into exactly three comma-separated parts (UBound 2); otherwise the
    ''' result is Nothing. Each part is implicitly converted to Long.
    ''' </summary>
    Public Shared Function FromString(PresetString As String) As ExportVideoPreset
        Dim Presets() As String = Split(PresetString, ",")

        If UBound(Presets) = 2 Then
            Return New ExportVideoPreset(Presets(0), Presets(1), Presets(2))
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Produces the same "a,b,c" form that FromString parses.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return VertResolution & "," & FramesPerSecond & "," & Quality
    End Function

    ''' <summary>
    ''' Two presets are equal when all three fields match; any other type or Nothing gives False.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        Dim temp = TryCast(obj, ExportVideoPreset)
        Return (temp IsNot Nothing AndAlso (temp.FramesPerSecond = Me.FramesPerSecond And temp.Quality = Me.Quality And temp.VertResolution = Me.VertResolution))
    End Function

End Class
