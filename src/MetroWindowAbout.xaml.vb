Imports System.ComponentModel
Imports System.IO
Imports System.Media
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports MahApps.Metro.Controls
Imports Fenvolix.Tools.My.Resources.Resources

Public Class AboutWindow
    Inherits MahApps.Metro.Controls.MetroWindow

    ''' <summary>
    ''' Counts presses on the face grid. Only the third press opens the page, because the count
    ''' keeps rising and never resets.
    ''' </summary>
    Private clickCount As Integer = 0

    ''' <summary>
    ''' The caller sets this before the window loads. When it is true, the Loaded handler checks the
    ''' update toggle, and that toggle's Checked handler starts the update display.
    ''' </summary>
    Public isCheckUpdate As Boolean
    ''' <summary>
    ''' This works like isCheckUpdate but checks the feedback toggle, which loads the feedback page
    ''' and enlarges the window.
    ''' </summary>
    Public isFeedBack As Boolean
    ''' <summary>
    ''' Fixed path of the downloaded installer. CheckMD5, DownloadUpdate and StartUpdate all read or
    ''' write this one file.
    ''' </summary>
    Private ReadOnly downloadFilePath As String = System.IO.Path.Combine(ThisAddIn.TempFolder, "Setup.exe")

    Private progressDialogController As MahApps.Metro.Controls.Dialogs.ProgressDialogController

    ''' <summary>
    ''' Declared WithEvents so that its DownloadProgressChanged event can drive the progress display
    ''' on the update button.
    ''' </summary>
    Private WithEvents _webClient As New WebClient

    Private settings As New MahApps.Metro.Controls.Dialogs.MetroDialogSettings() With {
            .AffirmativeButtonText = My.Resources.Resources.TextAffirmative,
            .NegativeButtonText = My.Resources.Resources.TextCancel,
            .ColorScheme = MahApps.Metro.Controls.Dialogs.MetroDialogColorScheme.Theme
        }

    Private Sub RootBorder_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles BorderAbout.MouseDown, BorderCheckUpdate.MouseDown

        ' DragMove is only valid while the left button is pressed, so other buttons are ignored.
        If e.LeftButton = MouseButtonState.Pressed Then
            Me.DragMove()
        End If

    End Sub

    Private Sub TextBlock_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs)
        Process.Start("http://www.studio.example")
    End Sub

    Private Sub ImageSinaWeibo_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs)
        Process.Start("http://weibo.com/examplestudio")
    End Sub

    Private Sub ImageQQGroup_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs)
        Process.Start("http://jq.qq.com/?_wv=1027&k=EXAMPLE")
    End Sub

    Private Sub MetroWindowAbout_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        txtVersion.Text = ThisAddIn.GetFullVersion

        If Me.isCheckUpdate Then
            ToggleButtonCheckUpdate.IsChecked = True
        End If
        If Me.isFeedBack Then
            ToggleButtonFeedBack.IsChecked = True
        End If

        ' Selecting the first item raises SelectionChanged, so license text appears before the
        ' user picks anything.
        ListLicenses.SelectedIndex = 0

    End Sub

    Private Sub MetroWindowAbout_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.Key = Key.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub lstLicenses_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ListLicenses.SelectionChanged

        ' Each list item carries its link in Tag and a resource key in Name. Any exception in the
        ' Try block, such as one from a selection that is not a ListBoxItem, leaves the shown text
        ' as it was.
        Dim lstItemLicense As ListBoxItem = TryCast(ListLicenses.SelectedItem, ListBoxItem)

        Try

            txtUrl.Text = lstItemLicense.Tag

            '调用隐藏MyResource.Designer.vb 中定义的属性，然后获取指定资源名称的值
            txtLicenses.Text = My.Resources.Resources.ResourceManager.GetString(lstItemLicense.Name)

            ' Scrolls back to the top so a newly selected license starts at its beginning instead
            ' of at the previous scroll position.
            txtLicenses.ScrollToHome()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtUrl_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles txtUrl.MouseDown

        Process.Start(txtUrl.Text)

    End Sub

    Private Sub gridFace_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles gridFace.PreviewMouseDown
        clickCount += 1

        ' The test is equality, so later presses (4, 5, ...) open nothing.
        If clickCount = 3 Then
            ' ServerUrl is used as a format string, and its {0} placeholder receives "2048".
            Process.Start(String.Format(My.Settings.ServerUrl, "2048"))
        End If


    End Sub


    ''' <summary>
    ''' The window grows from 600x400 to 1024x600 and moves left 212 and up 100, which is half of
    ''' the width gain (424) and half of the height gain (200). This keeps its centre fixed.
    ''' ResizeToSmallWindow reverses the same offsets, so the two methods must change together.
    ''' </summary>
    Private Sub ResizeToLargeWindow()
        Me.Left -= 212
        Me.Top -= 100
        Me.Height = 600
        Me.Width = 1024
    End Sub

    Private Sub ResizeToSmallWindow()
        Me.Left += 212
        Me.Top += 100
        Me.Height = 400
        Me.Width = 600
    End Sub

    ''' <summary>
    ''' Navigates each time the toggle is checked, so reopening feedback reloads the page.
    ''' </summary>
    Private Sub ButtonFeedBack_Checked(sender As Object, e As RoutedEventArgs) Handles ToggleButtonFeedBack.Checked

        FeedBackWebBrowser.Navigate(New Uri(My.Settings.FeedbackUrl, UriKind.Absolute))

        ResizeToLargeWindow()

    End Sub

    Private Sub ButtonFeedBack_Unchecked(sender As Object, e As RoutedEventArgs) Handles ToggleButtonFeedBack.Unchecked
        ResizeToSmallWindow()
    End Sub

    Private Sub CheckUpdate()

        RunUpdateCheck(Me, New RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' Sets the button text that ButtonUpdate_Click later matches to choose an action. The text is
    ''' "recheck" when no update is needed, "start update" when the downloaded package's MD5
    ''' matches, and "download" otherwise. Nothing changes while no update information exists.
    ''' </summary>
    Private Sub GenerateUpdateStatus()

        If ThisAddIn.Update IsNot Nothing Then

            If ThisAddIn.NeedUpdate Then

                UpdateDescriptionTextBlock.Visibility = Visibility.Visible

                UpdateMessageTextBlock.Text = MetroWindowAboutUpdateIsNotLatest

                If CheckMD5() Then
                    Dim beforeUpdateStoryboard As Storyboard = DirectCast(Resources("BeforeUpdateStoryboard"), Storyboard)
                    beforeUpdateStoryboard.Begin()

                    Dim updatingStoryboard As Storyboard = DirectCast(Resources("UpdatingStoryboard"), Storyboard)
                    updatingStoryboard.Begin()

                    Dim startUpdateInfoStoryboard As Storyboard = DirectCast(Resources("StartUpdateInfoStoryboard"), Storyboard)
                    startUpdateInfoStoryboard.Begin()

                    ButtonUpdate.Content = MetroWindowAboutUpdateStartUpdate
                Else
                    ' No valid package yet, so the button sits at the left edge and both bars
                    ' shrink to its width. This is the zero-progress state that the progress
                    ' handler grows from.
                    ButtonUpdate.Margin = New Thickness(0)
                    BorderUpdateFore.Width = ButtonUpdate.ActualWidth
                    BorderUpdateBack.Width = ButtonUpdate.ActualWidth

                    ButtonUpdate.Content = MetroWindowAboutDownloadUpdate
                End If
            Else

                UpdateDescriptionTextBlock.Visibility = Visibility.Hidden

                UpdateMessageTextBlock.Text = MetroWindowAboutUpdateIsLastest

                ButtonUpdate.Content = MetroWindowAboutUpdateRecheckUpdate
            End If

            ' Binding the panel to the update data lets its bindings show the fetched details.
            BorderCheckUpdate.DataContext = ThisAddIn.Update
        End If

    End Sub


    Private Sub ButtonUpdate_Click(sender As Object, e As RoutedEventArgs) Handles ButtonUpdate.Click
        ' The dispatch depends on Content holding exactly one of these resource strings. Text such
        ' as "42%" or the MD5-check message matches no case, so clicks during a download or check
        ' do nothing.
        Select Case ButtonUpdate.Content
            Case MetroWindowAboutUpdateRecheckUpdate
                CheckUpdate()
            Case MetroWindowAboutDownloadUpdate, MetroWindowAboutUpdateReDownload
                DownloadUpdate()
            Case MetroWindowAboutUpdateStartUpdate
                StartUpdate()
        End Select
    End Sub

    Private Async Sub DownloadUpdate()

        '"检查本地已下载。" 获取是否存在可更新的数据
        If CheckMD5() Then
            Exit Sub
        End If

        ' DownloadUrl is resolved against the update JSON URL, so a relative path lands beside
        ' that URL and an absolute URL replaces it.
        Dim dataContext As Tuple(Of Uri, String) = New Tuple(Of Uri, String)(New Uri(New Uri(ThisAddIn.UPDATE_JSON_URL), ThisAddIn.Update.DownloadUrl), downloadFilePath)

        ' A failed download is told with its own error instead of the MD5 message.
        Dim failureMessage As String = MetroWindowAboutUpdateMD5NotSame
        ' The default message is shown only when the download finished but the file's hash does
        ' not match.
        Try
            Await _webClient.DownloadFileTaskAsync(dataContext.Item1, dataContext.Item2)
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
            failureMessage = ex.Message
        End Try

        ' This text matches no case in ButtonUpdate_Click, so clicks are ignored while the hash is
        ' computed.
        ButtonUpdate.Content = MetroWindowAboutUpdateCheckMD5
        If CheckMD5() Then
            ButtonUpdate.Content = MetroWindowAboutUpdateStartUpdate
        Else
            Await Dialogs.DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", failureMessage, Dialogs.MessageDialogStyle.Affirmative, settings)
            ' Switching to ReDownload lets the next click retry through DownloadUpdate.
            ButtonUpdate.Content = MetroWindowAboutUpdateReDownload
        End If

    End Sub

    ''' <summary>
    ''' 检查本地更新包是否跟服务器上一致
    ''' </summary>
    Private Function CheckMD5() As Boolean

        ' Returns true only when update data exists, the installer file exists and its hash equals
        ' the expected MD5. The file is opened read-only and closed by Using on every path.
        If ThisAddIn.Update IsNot Nothing And IO.File.Exists(downloadFilePath) Then
            Using md5Provider As MD5 = MD5.Create

                Using fs As IO.FileStream = IO.File.OpenRead(downloadFilePath)

                    If MD5Hash.GenerateMD5FromBytes(fs).Equals(ThisAddIn.Update.MD5) Then
                        Return True
                    End If
                End Using
            End Using
        End If
        Return False
    End Function

    Private Sub _webClient_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs) Handles _webClient.DownloadProgressChanged
        ' For example, ProgressPercentage 50 gives 0.5, so the text is "50%", the left margin is
        ' 2+245=247 and the bar width is 80+245=325. At 100 these become 492 and 570.
        Dim progress As Single = CSng(e.ProgressPercentage / 100.0)

        ButtonUpdate.Content = Format(progress, "0%")
        ButtonUpdate.Margin = New Thickness(2 + 490 * progress, 0, 0, 0)

        BorderUpdateFore.Width = 80 + 490 * progress
    End Sub


    Private Sub StartUpdate()
        ' The hash is not checked again here. This method is reached only after the button shows
        ' Start, which requires a matching MD5.
        If ThisAddIn.NeedUpdate And System.IO.File.Exists(downloadFilePath) Then
            System.Diagnostics.Process.Start(downloadFilePath)

            ' After the installer starts, every running process named POWERPNT is ended.
            For Each prt As Process In Process.GetProcessesByName("POWERPNT")
                prt.Kill()
            Next
        End If
    End Sub

    Private Sub ToggleButtonCheckUpdate_Checked(sender As Object, e As RoutedEventArgs) Handles ToggleButtonCheckUpdate.Checked
        ' The first check fetches update data through CheckUpdate. Later checks reuse the stored
        ' data and only refresh the display.
        If ThisAddIn.Update Is Nothing Then
            CheckUpdate()
        Else
            GenerateUpdateStatus()
        End If
    End Sub


End Class
