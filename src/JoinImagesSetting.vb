' Holds the layout options that MergeImage reads, plus a temp folder for each instance and the
' lists of slide file paths. Layout setters return early on an unchanged value and otherwise raise
' PropertyChanged; the margin setters also announce the derived Thickness properties.
' DefaultSetting builds an instance from stored values or defaults by writing backing fields, and
' SaveSettings writes the same keys back. GenerateFileNameList names numbered PNG files in the
' temp folder, and DeleteTempFolder removes that folder.
Imports Microsoft.VisualBasic.Interaction
Imports System.Windows
Imports System.Windows.Media
Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Bindable join settings. DefaultSetting reads them and SaveSettings writes them in the registry
''' under the "Fenvolix Tools" application, section "JoinImage", of the VB program settings.
''' </summary>
Public Class JoinImagesSetting
    Implements System.ComponentModel.INotifyPropertyChanged
    Private Const APP_SEC = "JoinImage"
    Private _fullWidth As Integer
    Private _includeHeader As Boolean
    Private _includeFooter As Boolean
    Private _fillWithBlank As Boolean
    Private _horizontalCount As Integer
    ''' <summary>
    ''' VerticalCount is neither read in DefaultSetting nor written in SaveSettings, so it starts at
    ''' 0 on each new instance.
    ''' </summary>
    Private _verticalCount As Integer
    Private _outerMarginValue As Double
    Private _innerMarginValue As Double
    Private _background As SolidColorBrush

    ''' <summary>
    ''' The temp folder and the path lists belong to one run and are never stored.
    ''' </summary>
    Private _tempImagesFolder As String
    Private _fileNameList As List(Of String)
    Private _fileNameExportList As List(Of String)

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Public Property FullWidth As Integer
        Set(ByVal value As Integer)
            ' Returning on an equal value skips the change event, and with it a binding update,
            ' when nothing changed; the other layout setters follow the same rule.
            If value = _fullWidth Then Return
            _fullWidth = value
            OnPropertyChanged("FullWidth")
        End Set
        Get
            Return _fullWidth
        End Get
    End Property
    Public Property IncludeHeader As Boolean
        Set(ByVal value As Boolean)
            If value.Equals(_includeHeader) Then Return
            _includeHeader = value
            OnPropertyChanged("IncludeHeader")
        End Set
        Get
            Return _includeHeader
        End Get
    End Property
    Public Property IncludeFooter As Boolean
        Set(ByVal value As Boolean)
            If value.Equals(_includeFooter) Then Return
            _includeFooter = value
            OnPropertyChanged("IncludeFooter")
        End Set
        Get
            Return _includeFooter
        End Get
    End Property
    Public Property FillWithBlank As Boolean
        Set(ByVal value As Boolean)
            If value.Equals(_fillWithBlank) Then Return
            _fillWithBlank = value
            OnPropertyChanged("FillWithBlank")
        End Set
        Get
            Return _fillWithBlank
        End Get
    End Property
    Public Property HorizontalCount As Integer
        Set(ByVal value As Integer)
            If value = _horizontalCount Then Return
            _horizontalCount = value
            OnPropertyChanged("HorizontalCount")
        End Set
        Get
            Return _horizontalCount
        End Get
    End Property
    Public Property VerticalCount As Integer
        Set(ByVal value As Integer)
            If value = _verticalCount Then Return
            _verticalCount = value
            OnPropertyChanged("VerticalCount")
        End Set
        Get
            Return _verticalCount
        End Get
    End Property

    Public Property OuterMarginValue As Double
        Set(ByVal value As Double)
            If value.Equals(_outerMarginValue) Then Return
            _outerMarginValue = value
            OnPropertyChanged("OuterMarginValue")
            ' OuterMargin is computed from this value, so its bindings are told to re-read too.
            OnPropertyChanged("OuterMargin")
        End Set
        Get
            Return _outerMarginValue
        End Get
    End Property
    Public Property InnerMarginValue As Double
        Set(ByVal value As Double)
            If value.Equals(_innerMarginValue) Then Return
            _innerMarginValue = value
            OnPropertyChanged("InnerMarginValue")
            OnPropertyChanged("InnerMargin")
        End Set
        Get
            Return _innerMarginValue
        End Get
    End Property
    ''' <summary>
    ''' Uses the same value on all four sides, e.g. 2 gives a Thickness of 2,2,2,2.
    ''' </summary>
    Public ReadOnly Property OuterMargin As Thickness
        Get
            Return New Thickness(OuterMarginValue)
        End Get
    End Property
    Public ReadOnly Property InnerMargin As Thickness
        Get
            Return New Thickness(InnerMarginValue)
        End Get
    End Property

    Public Property Background As SolidColorBrush
        Set(ByVal value As SolidColorBrush)
            If value.Equals(_background) Then Return
            _background = value
            OnPropertyChanged("Background")
        End Set
        Get
            Return _background
        End Get
    End Property
    Public Property TempImagesFolder As String
        Set(ByVal value As String)
            _tempImagesFolder = value
            OnPropertyChanged("TempImagesFolder")
        End Set
        Get
            Return _tempImagesFolder
        End Get
    End Property
    ''' <summary>
    ''' Only replacing the list raises a change; adding to it in place does not.
    ''' </summary>
    Public Property FileNameList As List(Of String)
        Set(ByVal value As List(Of String))
            _fileNameList = value
            OnPropertyChanged("FileNameList")
        End Set
        Get
            Return _fileNameList
        End Get
    End Property
    ''' <summary>
    ''' MergeImage reads this list, and its order is the layout order: the first entry becomes the
    ''' header and the last the footer when those options are on.
    ''' </summary>
    Public Property FileNameExportList As List(Of String)
        Set(ByVal value As List(Of String))
            _fileNameExportList = value
            OnPropertyChanged("FileNameExportList")
        End Set
        Get
            Return _fileNameExportList
        End Get
    End Property
    ''' <summary>
    ''' Fields are assigned directly, so no PropertyChanged fires while building; each stored text
    ''' value converts to the field's type on assignment, e.g. "True" to a Boolean.
    ''' </summary>
    Public Shared Function DefaultSetting() As JoinImagesSetting
        Dim setting As New JoinImagesSetting
        With setting
            ._fullWidth = GetSettingFromRegistry("FullWidth", 1280)
            ._includeHeader = GetSettingFromRegistry("IncludeHeader", True)
            ._includeFooter = GetSettingFromRegistry("IncludeFooter", True)
            ._fillWithBlank = GetSettingFromRegistry("FillWithBlank", True)
            ._horizontalCount = GetSettingFromRegistry("HorizontalCount", 1)
            ._innerMarginValue = GetSettingFromRegistry("InnerMarginValue", 2)
            ._outerMarginValue = GetSettingFromRegistry("OuterMarginValue", 2)
            ' The color is stored as one number and turned into a brush by the RGB helpers;
            ' SaveSettings uses the reverse conversion.
            ._background = RGB.FromLong(GetSettingFromRegistry("Background", &H505050)).ToSolidColorBrush
            ' A random subfolder for each instance keeps runs apart; the folder is not created
            ' here.
            ._tempImagesFolder = Path.Combine(ThisAddIn.TempFolder, GetRandomThings.GetRandomFileNameWithoutExtension())
            ._fileNameList = New List(Of String)
            ._fileNameExportList = New List(Of String)
        End With
        Return setting
    End Function
    ''' <summary>
    ''' When the key is absent, GetSetting returns the default instead, so a first run gets the
    ''' values given in DefaultSetting.
    ''' </summary>
    Private Shared Function GetSettingFromRegistry(keyName As String, defaultValue As VariantType) As String
        Return GetSetting("Fenvolix Tools", APP_SEC, keyName, defaultValue)
    End Function

    ''' <summary>
    ''' Writes the same keys that DefaultSetting reads; the temp folder and the file lists are not
    ''' stored.
    ''' </summary>
    Public Sub SaveSettings()
        With Me
            SaveSettingToRegistry("FullWidth", .FullWidth)
            SaveSettingToRegistry("IncludeHeader", .IncludeHeader)
            SaveSettingToRegistry("IncludeFooter", .IncludeFooter)
            SaveSettingToRegistry("FillWithBlank", .FillWithBlank)
            SaveSettingToRegistry("HorizontalCount", .HorizontalCount)
            SaveSettingToRegistry("InnerMarginValue", .InnerMarginValue)
            SaveSettingToRegistry("OuterMarginValue", .OuterMarginValue)
            .SaveSettingToRegistry("Background", RGB.FromSolidColorBrush(.Background).ToLong)

        End With
    End Sub
    ''' <summary>
    ''' The value is saved as its text, so fractional margins keep their fraction, and Booleans
    ''' read back as True or False.
    ''' </summary>
    Private Sub SaveSettingToRegistry(keyName As String, value As String)
        SaveSetting("Fenvolix Tools", APP_SEC, keyName, value)
    End Sub
    Public Sub GenerateFileNameList(slideCount As Integer)
        ' Builds index-named paths only and creates no files: slideCount 3 gives 1.png, 2.png and
        ' 3.png in TempImagesFolder, 0 gives an empty list, and a negative count makes
        ' Enumerable.Range throw.
        Me.FileNameList = Enumerable.Range(1, slideCount).Select(Function(index As Integer) As String
                                                                     Return Path.Combine(Me.TempImagesFolder, index & ".png")
                                                                 End Function).ToList
    End Sub
    Public Sub DeleteTempFolder()
        ' Any error, such as a missing folder or a locked file, is ignored, so a second call has
        ' no effect.
        On Error Resume Next
        Directory.Delete(TempImagesFolder, True)

    End Sub

End Class
