' Shows a tutorial catalogue. On load it downloads a JSON file while a progress dialog is open,
' then parses it into the Tutorials collection, which the list box sees through a
' ListCollectionView. Any failure is reported in a message dialog after the progress dialog
' closes. Tab changes filter that same view by category, double-clicking a coupon box copies its
' text, and clicking an element opens the URL held in its Tag.
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows
Imports System.Windows.Controls
Imports MahApps.Metro.Controls
Imports MahApps.Metro
Imports MahApps.Metro.Controls.Dialogs
Imports System.Windows.Input

Imports NETP = NetOffice.PowerPointApi
Partial Public Class StyleConnectWindow

    Private Tutorials As New Tutorials
    Private TutorialsCollectionView As New System.Windows.Data.ListCollectionView(Tutorials)
    Private ProgressDialogController As ProgressDialogController

    Private Async Sub MetroWindowTutorial_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ListBoxAll.ItemsSource = TutorialsCollectionView
        Dim loadError As Exception = Nothing
        ProgressDialogController = Await DialogManager.ShowProgressAsync(Me, "Fenvolix Tools", My.Resources.MetroWindowTutorialsUpdating, False, Nothing)
        Await Task.Delay(100)

        Try
            If WebDownloader.DownloadFile(ThisAddIn.TUTORIALS_JSON_URL, ThisAddIn.TempTutorialsJson) Then
                ' The view follows the collection, so the catalogue is added to it in place.
                For Each item As Tutorial In Tutorials.FromJson(ThisAddIn.TempTutorialsJson)
                    Tutorials.Add(item)
                Next
            End If
        Catch ex As Exception
            ' The exception is kept instead of being shown here, so the progress dialog closes
            ' first and the message then appears on its own.
            loadError = ex
        End Try

        Await ProgressDialogController.CloseAsync()

        If loadError IsNot Nothing Then
            Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", loadError.Message, MessageDialogStyle.Affirmative, Nothing)
        End If
    End Sub
    Private Sub TextBoxCoupon_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        Dim tx As TextBox = TryCast(sender, TextBox)
        ' Selecting everything first makes Copy put the whole text on the clipboard.
        tx.SelectAll()
        tx.Copy()
    End Sub
    ' 打开超链接
    Private Sub JumpToUrl(sender As Object, e As MouseButtonEventArgs)
        Dim url As String = sender.Tag
        Process.Start(url)
    End Sub

    ' 切换分类
    Private Sub TabCategory_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim CategoryTabs As TabControl = TryCast(sender, TabControl)
        If CategoryTabs IsNot Nothing Then
            If CategoryTabs.SelectedIndex = 0 Then
                TutorialsCollectionView.Filter = Nothing
            Else
                ' The filter reads SelectedIndex each time it runs, so on tab 2, for example, only
                ' tutorials whose cat equals 2 stay in the list.
                TutorialsCollectionView.Filter = Function(item As Tutorial) item.cat = CategoryTabs.SelectedIndex
            End If

        End If

    End Sub

End Class
