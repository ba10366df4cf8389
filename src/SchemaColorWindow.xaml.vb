' Manages the PowerPoint color schemes held in ColorSchemesCollection and listed in
' ListBoxColorSchemes. Deleting asks for confirmation, removes the scheme and moves the selection
' back by one. A double-click applies the chosen scheme to the selected slides, while the other
' button applies it to the slide master's theme and then every slide. LoadStuffOnline downloads a
' JSON file to a temp path, refills the collection from it and sorts the list, with a progress
' dialog open during the download and any failure reported after the dialog closes.
Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports Newtonsoft.Json
Imports NetOffice.PowerPointApi
Partial Public Class ColorLabWindow
    Inherits MetroWindow

#Region " Event Handlers "

    Private Async Sub ButtonDeleteClick(sender As Object, e As RoutedEventArgs)
        Dim settings = New MetroDialogSettings() With {.AffirmativeButtonText = My.Resources.TextYes, .NegativeButtonText = My.Resources.TextNo}
        Dim result As MessageDialogResult = MessageDialogResult.Negative
        Dim selItem As PowerPointColorSchemes = TryCast(ListBoxColorSchemes.SelectedItem, PowerPointColorSchemes)
        ' Computed before the removal: deleting the item at index 3 later selects index 2, and
        ' deleting index 0 gives -1, which is clamped to 0 below.
        Dim idx As Integer = ListBoxColorSchemes.SelectedIndex - 1
        If selItem Is Nothing = False Then
            result = Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", String.Format(My.Resources.MetroWindowColorLabDeleteOrNot, selItem.Name), MessageDialogStyle.AffirmativeAndNegative, settings)
            If result = MessageDialogResult.Affirmative Then
                ' The scheme's own Delete runs before it leaves the collection, so if Delete
                ' throws, the list still shows the item.
                selItem.Delete()
                ColorSchemesCollection.Remove(selItem)
                ' Count is used as a Boolean, so a new selection is set only while at least one
                ' scheme remains.
                If ColorSchemesCollection.Count Then ListBoxColorSchemes.SelectedIndex = IIf(idx < 0, 0, idx)
            End If
        End If
    End Sub

    Private Async Sub ListBoxColorSchemesMouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        '
        'apply a color scheme to the selected slides
        '
        Dim selItem As PowerPointColorSchemes = TryCast(ListBoxColorSchemes.SelectedItem, PowerPointColorSchemes)
        ' A double-click without a selected scheme does nothing.
        If selItem Is Nothing Then Exit Sub

        Dim Settings = New MetroDialogSettings() With {.AffirmativeButtonText = My.Resources.TextAffirmative}

        ' Any failure skips the confirmation and is reported instead.
        Try
            Dim oPpt As _Presentation = Me.App.ActivePresentation
            ' Only the slides in the active window's current selection are changed.
            ApplySlidesColorScheme(Me.App.ActiveWindow.Selection.SlideRange, selItem)
            Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", String.Format(My.Resources.MetroWindowColorLabApplyDone, selItem.Name), MessageDialogStyle.Affirmative, Settings)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Fenvolix Tools")
        End Try
    End Sub

    Private Async Sub ButtonHard_Click(sender As Object, e As RoutedEventArgs)
        '
        'Apply the selected color scheme to the theme and to all slides.
        '
        Dim SelectedScheme As PowerPointColorSchemes = TryCast(ListBoxColorSchemes.SelectedItem, PowerPointColorSchemes)
        If SelectedScheme Is Nothing Then Exit Sub

        Dim Settings = New MetroDialogSettings() With {.AffirmativeButtonText = My.Resources.TextAffirmative}

        Try
            Dim oPpt As _Presentation = Me.App.ActivePresentation
            ' The theme is updated before the slides; a failure in either step skips the
            ' confirmation and is reported instead.
            ApplyThemeColorScheme(oPpt.SlideMaster.Theme.ThemeColorScheme, SelectedScheme)
            ' Slides.Range() with no arguments covers every slide in the presentation.
            ApplySlidesColorScheme(oPpt.Slides.Range(), SelectedScheme)
            Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", String.Format(My.Resources.MetroWindowColorLabApplyDone, SelectedScheme.Name), MessageDialogStyle.Affirmative, Settings)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Fenvolix Tools")
        End Try
    End Sub
#End Region

#Region "Stuff for the online JSON DB"

    ''' <summary>
    ''' Online JSON Color Scheme DataBase, populated into ColorSchemesCollection
    ''' </summary>
    ''' <remarks></remarks>
    Private Async Function LoadStuffOnline() As Task
        ' Removing an older download first means the file read after a successful download comes
        ' from this run; errors in this cleanup are ignored.
        Try
            If File.Exists(ThisAddIn.TempColorLabJson) Then
                File.Delete(ThisAddIn.TempColorLabJson)
            End If
            If Not Directory.Exists(ThisAddIn.TempFolder) Then
                Directory.CreateDirectory(ThisAddIn.TempFolder)
            End If
        Catch ex As Exception
        End Try

        Dim updateError As Exception = Nothing
        ' The progress dialog cannot be cancelled, and its controller is kept in a field so it can
        ' be closed once the download ends.
        ProgressDialogController = Await DialogManager.ShowProgressAsync(Me, "Fenvolix Tools", My.Resources.MetroWindowColorLabProcessUpdate, False, Nothing)
        Await Task.Delay(100)

        Try
            ' When DownloadFile returns False, the collection is left unchanged and no error is
            ' shown.
            Dim downloaded As Boolean = WebDownloader.DownloadFile(ThisAddIn.COLORLAB_JSON_URL, ThisAddIn.TempColorLabJson)
            If downloaded Then
                ' Cleared first because PopulateObject adds the parsed entries to the existing
                ' collection instead of replacing them.
                ColorSchemesCollection.Clear()
                Using reader As StreamReader = File.OpenText(ThisAddIn.TempColorLabJson)
                    JsonConvert.PopulateObject(reader.ReadToEnd(), ColorSchemesCollection)
                End Using
                SortListBoxColorSchemes()
            End If
        Catch ex As Exception
            updateError = ex
            ' On any download or parse failure the online switch goes back off; a failure after
            ' the Clear leaves the collection empty or only partly filled.
            ToggleSwitchOnline.IsChecked = False
        End Try

        ' The progress dialog is closed on both paths, before any error message is shown.
        Await ProgressDialogController.CloseAsync()

        If updateError IsNot Nothing Then
            Await DialogManager.ShowMessageAsync(Me, "Fenvolix Tools", updateError.Message, MessageDialogStyle.Affirmative, Nothing)
        End If
    End Function

#End Region

End Class
