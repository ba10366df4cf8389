' Keeps one joined image as two files, an origin and a preview, and exposes bindable properties
' for whichever one is current. Create picks random .jpeg paths in a temp folder. LoadImage then
' reads the origin file into both bitmaps. GeneratePreviewImage has ImageHandler.Save write a new
' preview file and reloads it. IsPreviewed selects which file FilePath, ImagePixel and FileSize
' report on, and SaveFile copies that file out.
Imports System.ComponentModel
Imports System.Windows.Media.Imaging
Imports System.Windows
Imports System.IO

Public Class JoinImageInfo
    Implements INotifyPropertyChanged
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' GenerateRandFilePath places every origin and preview path in this folder, so it must be set
    ''' before any path is generated.
    ''' </summary>
    Private _tempJoinedFolder As String
    Private _isPreviewed As Boolean
    Private _originFilePath As String

    Private _previewFilePath As String
    Private _originImage As BitmapImage
    Private _originImageWidth As Integer
    Private _previewImage As BitmapImage

    ''' <summary>
    ''' Editable values kept for the preview: ImageWidth starts at the loaded preview bitmap's
    ''' width, and Create sets ImageQuality to 100.
    ''' </summary>
    Private _imageWidth As Integer
    Private _imageQuality As Integer
    Public Property TempJoinedFolder As String
        Set(ByVal value As String)
            _tempJoinedFolder = value
        End Set
        Get
            Return _tempJoinedFolder
        End Get
    End Property
    ''' <summary>
    ''' Setting this raises only its own change; FilePath, ImagePixel and FileSize are refreshed
    ''' when PreviewImage is next assigned, as GeneratePreviewImage does.
    ''' </summary>
    Public Property IsPreviewed As Boolean
        Set(ByVal value As Boolean)
            _isPreviewed = value
            OnPropertyChanged("IsPreviewed")
        End Set
        Get
            Return _isPreviewed
        End Get
    End Property
    Public Property OriginFilePath As String
        Set(ByVal value As String)
            _originFilePath = value
            OnPropertyChanged("OriginFilePath")
        End Set
        Get
            Return _originFilePath
        End Get
    End Property
    Public Property PreviewFilePath As String
        Set(ByVal value As String)
            _previewFilePath = value
            OnPropertyChanged("PreviewFilePath")
        End Set
        Get
            Return _previewFilePath
        End Get
    End Property
    Public ReadOnly Property FilePath As String
        Get
            Return IIf(IsPreviewed, PreviewFilePath, OriginFilePath)
        End Get
    End Property
    Public Property OriginImage As BitmapImage
        Set(ByVal value As BitmapImage)
            _originImage = value
            OnPropertyChanged("OriginImage")
            OnPropertyChanged("OriginImageWidth")

        End Set
        Get
            Return _originImage
        End Get
    End Property
    Public Property OriginImageWidth As Integer
        Set(ByVal value As Integer)
            _originImageWidth = value
            OnPropertyChanged("OriginImageWidth")
        End Set
        Get
            Return _originImageWidth
        End Get
    End Property
    Public Property PreviewImage As BitmapImage
        Set(ByVal value As BitmapImage)
            _previewImage = value
            OnPropertyChanged("PreviewImage")
            ' ImagePixel and FileSize are derived from the current image, so their bindings update
            ' on this assignment.
            OnPropertyChanged("ImagePixel")
            OnPropertyChanged("FileSize")
        End Set
        Get
            Return _previewImage
        End Get
    End Property
    Public Property ImageWidth As Integer
        Set(ByVal value As Integer)
            _imageWidth = value
            OnPropertyChanged("ImageWidth")
        End Set
        Get
            Return _imageWidth
        End Get
    End Property
    Public Property ImageQuality As Integer
        Set(ByVal value As Integer)
            _imageQuality = value
            OnPropertyChanged("ImageQuality")
        End Set
        Get
            Return _imageQuality
        End Get
    End Property
    Public ReadOnly Property ImagePixel As String
        Get
            Try
                ' IIf evaluates both branches, so both bitmaps are measured and CountPixel's own
                ' Catch keeps a Nothing image from failing; the result looks like "1280 x 720".
                Return IIf(IsPreviewed, CountPixel(PreviewImage), CountPixel(OriginImage))
            Catch ex As Exception
                Return String.Empty
            End Try
        End Get
    End Property
    Public ReadOnly Property FileSize As String
        Get
            ' IIf sizes both files whichever is current; a missing file or invalid path gives "0
            ' Byte" rather than an exception.
            Return IIf(IsPreviewed, GetFileFriendlySize(PreviewFilePath), GetFileFriendlySize(OriginFilePath))
        End Get
    End Property
    Private Function GetFileFriendlySize(file As String) As String
        Try
            Dim size As Long = New FileInfo(file).Length
            Return CountSize(size)
        Catch ex As Exception
            Return "0 Byte"
        End Try

    End Function
    ''' <summary>
    ''' Backing fields are written directly, so no events fire while building. TempJoinedFolder
    ''' comes first because each GenerateRandFilePath call combines it with a new random name. No
    ''' file is created here.
    ''' </summary>
    Public Shared Function Create(tempFolder As String) As JoinImageInfo
        Dim item As New JoinImageInfo
        With item
            .TempJoinedFolder = tempFolder
            ._originFilePath = .GenerateRandFilePath()
            ._previewFilePath = .GenerateRandFilePath()
            ._imageQuality = 100
        End With
        Return item
    End Function
    Private Function GenerateRandFilePath() As String
        Return Path.Combine(TempJoinedFolder, GetRandomThings.GetRandomFileNameWithoutExtension() & ".jpeg")
    End Function
    ''' <summary>
    ''' Expects a readable image at OriginFilePath; both loads read that same file, so until
    ''' GeneratePreviewImage runs the preview matches the origin.
    ''' </summary>
    Public Sub LoadImage()
        LoadOrignImage()
        LoadPreviewImage()
    End Sub
    Private Sub LoadOrignImage()
        Dim bitmap As New BitmapImage
        With bitmap
            .BeginInit()
            ' With IgnoreImageCache and OnLoad, EndInit reads the whole file and skips any cached
            ' copy of the same URI, so the file is not held open and a rewritten file shows its
            ' new content; Freeze makes the bitmap read-only and usable across threads.
            .CreateOptions = BitmapCreateOptions.IgnoreImageCache
            .CacheOption = BitmapCacheOption.OnLoad
            .UriSource = New Uri(OriginFilePath)
            .EndInit()
            .Freeze()
        End With
        OriginImage = bitmap
        ' Width is in device-independent units of 1/96 inch, so it equals PixelWidth only for a 96
        ' DPI image; CInt rounds it.
        OriginImageWidth = CInt(bitmap.Width)
    End Sub
    Private Sub LoadPreviewImage()
        Dim bitmap As New BitmapImage
        With bitmap
            .BeginInit()
            .CreateOptions = BitmapCreateOptions.IgnoreImageCache
            .CacheOption = BitmapCacheOption.OnLoad
            ' Reads OriginFilePath, so the first preview bitmap and ImageWidth come from the
            ' origin file.
            .UriSource = New Uri(OriginFilePath)
            .EndInit()
            .Freeze()
        End With
        PreviewImage = bitmap
        ImageWidth = CInt(bitmap.Width)
    End Sub
    ''' <summary>
    ''' Reads PreviewFilePath and leaves ImageWidth as it is, unlike LoadPreviewImage.
    ''' </summary>
    Private Sub ReloadPreviewImage()
        Dim bitmap As New BitmapImage
        With bitmap
            .BeginInit()
            .CreateOptions = BitmapCreateOptions.IgnoreImageCache
            .CacheOption = BitmapCacheOption.OnLoad
            .UriSource = New Uri(PreviewFilePath)
            .EndInit()
            .Freeze()
        End With
        PreviewImage = bitmap
    End Sub
    Public Sub GeneratePreviewImage()
        ' IsPreviewed is set and a fresh path chosen before saving, so ImageHandler.Save sees the
        ' new state and a new file name; the file must exist at PreviewFilePath when Save returns,
        ' because ReloadPreviewImage reads it next.
        IsPreviewed = True
        PreviewFilePath = GenerateRandFilePath()
        ImageHandler.Save(Me)
        ReloadPreviewImage()
    End Sub
    Public Sub SaveFile(saveFileName As String)
        ' Copies whichever file FilePath selects and overwrites an existing target, then passes
        ' the saved path to WindowsExplorer.OpenFilePath.
        File.Copy(FilePath, saveFileName, True)
        WindowsExplorer.OpenFilePath(saveFileName)
    End Sub

    ''' <summary>
    ''' Picks the unit by range and divides with floating-point /: 500 gives "500.00 Byte", 1536
    ''' gives 1536/1024 = "1.50 K", and 3145728 gives "3.00 M".
    ''' </summary>
    Private Function CountSize(ByVal size As Long) As String
        Dim strSize As String
        Dim tmpSize As Long
        Dim counter As Double
        strSize = ""
        tmpSize = size
        Select Case tmpSize
            Case Is < 1024
                strSize = tmpSize.ToString("F2") & " Byte"
            Case 1024 To 1048575
                counter = tmpSize / 1024
                strSize = counter.ToString("F2") & " K"
            Case 1048576 To 1073741823
                counter = tmpSize / 1024 / 1024
                strSize = counter.ToString("F2") & " M"
            Case Is >= 1073741824
                counter = tmpSize / 1024 / 1024 / 1024
                strSize = counter.ToString("F2") & " G"
        End Select
        Return strSize
    End Function
    ''' <summary>
    ''' PixelWidth and PixelHeight count real pixels; a Nothing image raises inside the Try and
    ''' returns "0 x 0".
    ''' </summary>
    Private Function CountPixel(bitmapImage As BitmapImage) As String
        Try
            Return bitmapImage.PixelWidth & " x " & bitmapImage.PixelHeight
        Catch ex As Exception
            Return "0 x 0"
        End Try
    End Function
End Class
