' A WPF dialog for choosing a color, either in the picker control or by sampling the screen under
' the mouse. The pick button or a global Escape hot key toggles sampling mode. While sampling, a
' timer copies the screen area around the cursor into a preview image and sets the picker to the
' pixel color under it. OK copies the picker's color into SelectedColor and hides the window. The
' hot key is registered on Loaded and released on Closing, or when focus is lost while the window
' is hidden.
Imports MahApps.Metro.Controls
Imports System.Windows.Threading
Imports System.ComponentModel
Imports System.Windows
Imports System.Runtime.InteropServices

Partial Public Class ColorPickerDialog

#Region "Variables locales"
    ''' <summary>
    ''' A 50 ms interval gives up to 20 screen samples per second, and only while sampling mode is
    ''' on.
    ''' </summary>
    Dim WithEvents LockOrPickTimer As New DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(50)}
    Dim ESCHotKey As GlobalHotkeys
    ''' <summary>
    ''' Updated only by OK, so SelectedColor keeps the last confirmed color, not whatever the picker
    ''' currently shows.
    ''' </summary>
    Private m_color As System.Windows.Media.Color = New System.Windows.Media.Color
    Private m_StartingColor As System.Windows.Media.Color = New System.Windows.Media.Color
#End Region
#Region "Propriétés"
    Public ReadOnly Property SelectedColor() As System.Windows.Media.Color
        Get
            Return m_color
        End Get
    End Property
    Public Property StartingColor() As System.Windows.Media.Color
        Get
            Return m_StartingColor
        End Get
        Set(ByVal Value As System.Windows.Media.Color)
            m_StartingColor = Value
            cPicker.SelectedColor = Value
            ' Assigning the picker above can raise SelectedColorChanged and enable OK, so this
            ' line must come after it to start the dialog with OK disabled.
            OKButton.IsEnabled = False
        End Set
    End Property
#End Region

#Region "Events"
    Private Sub cPicker_SelectedColorChanged(ByVal sender As Object, _
     ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of System.Windows.Media.Color)) _
     Handles cPicker.SelectedColorChanged
        ' OK is enabled only while the picker differs from the last confirmed color.
        OKButton.IsEnabled = (e.NewValue <> m_color)
    End Sub
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles OKButton.Click
        Me.OKButton.IsEnabled = False
        m_color = Me.cPicker.SelectedColor
        Me.DialogResult = True
        ' Hiding instead of closing keeps the instance and m_color, so the dialog can be shown
        ' again.
        Me.Hide()
    End Sub
    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles CancelButton.Click
        Me.OKButton.IsEnabled = False
        Me.DialogResult = False
    End Sub
    Private Sub MetroWindowColorPickerDialog_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MetroWindowColorPickerDialog.Closing
        OKButton.IsEnabled = False
        ' A closed dialog must not keep the global Esc hot key.
        UnRegisterGlobalHotKey()
    End Sub
    Private Sub LockOrPickButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles LockOrPickButton.Click
        LockOrPick()
    End Sub

    Private Async Sub MetroWindowColorPickerDialog_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        'Enregistrer le raccourci clavier global
        Const HOTKEY_ID_ESC = 100
        ESCHotKey = New GlobalHotkeys(Me)
        ESCHotKey.RegisterGlobalHotKey(System.Windows.Forms.Keys.Escape, GlobalHotkeys.MOD_NONE, HOTKEY_ID_ESC)
        ' The window handle exists once the window is loaded; the hook sends WM_HOTKEY messages to
        ' MainWindowProc.
        Interop.HwndSource.FromHwnd(New Interop.WindowInteropHelper(Me).Handle).AddHook(AddressOf MainWindowProc)

    End Sub
    Private Sub LockOrPickTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LockOrPickTimer.Tick

        Dim p1 As System.Drawing.Point = System.Windows.Forms.Cursor.Position
        ' Captures half the preview's size, centred on the cursor: for a 100x100 preview, a 50x50
        ' area whose top-left corner is 25 pixels up and left of the cursor.
        Dim size As System.Drawing.Size = New System.Drawing.Size((ImagePreview.Width / 2), (ImagePreview.Height / 2))
        Dim screenCenter As System.Drawing.Point = New System.Drawing.Point(p1.X - (size.Width / 2), p1.Y - (size.Height / 2))

        Using bitmap = New System.Drawing.Bitmap(size.Width, size.Height)
            Using g = System.Drawing.Graphics.FromImage(bitmap)
                g.CopyFromScreen(screenCenter, New System.Drawing.Point(0, 0), bitmap.Size)
                Using stream = New System.IO.MemoryStream
                    bitmap.Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    Dim bitmapImage As System.Windows.Media.Imaging.BitmapImage = New System.Windows.Media.Imaging.BitmapImage()
                    With bitmapImage
                        .BeginInit()
                        ' OnLoad reads the whole stream during EndInit, so the image stays valid
                        ' after the stream is disposed, and Freeze makes it immutable.
                        .CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.OnLoad
                        .StreamSource = stream
                        .EndInit()
                        .Freeze()
                    End With
                    ImagePreview.Source = bitmapImage
                End Using
            End Using
        End Using

        Dim c As System.Windows.Media.Color = ColorPickerManager.GetColor(p1.X, p1.Y)
        ' This raises SelectedColorChanged, which enables OK when the sampled color differs from
        ' the confirmed one.
        cPicker.SelectedColor = c
    End Sub

    Private Function MainWindowProc(ByVal hwnd As IntPtr, ByVal msg As Integer, _
    ByVal wParam As IntPtr, ByVal lParam As IntPtr, _
    ByRef handled As Boolean) As IntPtr
        Select Case msg
            ' Any hot key message toggles sampling; the id passed at registration is not checked
            ' here.
            Case GlobalHotkeys.WM_HOTKEY
                LockOrPick()
                handled = True
        End Select

        Return IntPtr.Zero
    End Function

    Private Sub LockOrPick()
        With LockOrPickButton
            ' The button's label is the only record of the mode, so both labels must match these
            ' resource strings exactly.
            If .Content = My.Resources.MetroWindowColorLabPick Then
                .Content = My.Resources.MetroWindowColorLabStop
                TryCast(Resources("ShowPreviewImageStoryboard"), System.Windows.Media.Animation.Storyboard).Begin()
                LockOrPickTimer.Start()
            Else
                LockOrPickTimer.Stop()
                TryCast(Resources("HidePreviewImageStoryboard"), System.Windows.Media.Animation.Storyboard).Begin()
                .Content = My.Resources.MetroWindowColorLabPick
            End If
        End With
    End Sub

    Private Sub MetroWindowColorPickerDialog_LostFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.LostFocus
        ' The hot key is released only if the window is hidden; losing focus while visible keeps
        ' it.
        If ((Me.Visibility = Windows.Visibility.Hidden)) Then
            UnRegisterGlobalHotKey()
        End If
    End Sub
    Public Sub UnRegisterGlobalHotKey()
        ESCHotKey.UnregisterGlobalHotKey()
    End Sub

#End Region

End Class
