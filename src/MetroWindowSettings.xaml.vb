' A settings dialog that stores its values with the VB registry settings functions under "Fenvolix
' Tools". On load it reads the language, update-check and welcome flags into the controls. OK
' writes them back and refreshes the add-in's UI language, while Cancel closes without saving.
Imports System.Windows
Imports System.Windows.Controls
Imports MahApps.Metro.Controls

Public Class SettingsWindow
    Private _Language() As String = {"Default", "zh-Hans", "zh-Hant", "en"}

    Private Sub MetroWindowSettings_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim cultureinfo As String = GetSetting("Fenvolix Tools", "Fenvolix Tools", "CultureInfo", "Default")
        ' The combo index comes from the value's position in _Language, so the combo items must be
        ' in the same order; an unknown stored value gives -1, which leaves nothing selected.
        comboLanguage.SelectedIndex = Array.IndexOf(_Language, cultureinfo)

        chkCheckUpdate.IsChecked = CBool(GetSetting("Fenvolix Tools", "Fenvolix Tools", "CheckUpdateStart", "True"))
        chkShowWelcome.IsChecked = CBool(GetSetting("Fenvolix Tools", "Fenvolix Tools", "ShowWelcome", "True"))
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As RoutedEventArgs) Handles ButtonOK.Click
        Dim _culture As ComboBoxItem = TryCast(comboLanguage.SelectedItem, ComboBoxItem)
        ' With no item selected, the stored culture is kept and the UI language is not refreshed.
        If _culture IsNot Nothing Then
            Dim cultureString As String = CStr(_culture.Tag)
            SaveSetting("Fenvolix Tools", "Fenvolix Tools", "CultureInfo", cultureString)
            ThisAddIn.RefreshUILanguage()
        End If

        SaveSetting("Fenvolix Tools", "Fenvolix Tools", "ShowWelcome", CStr(chkShowWelcome.IsChecked))
        SaveSetting("Fenvolix Tools", "Fenvolix Tools", "CheckUpdateStart", CStr(chkCheckUpdate.IsChecked))
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As RoutedEventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

End Class
