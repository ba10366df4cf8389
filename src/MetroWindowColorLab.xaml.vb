' Lists PowerPoint theme colour sets read as XML from the user's Theme Colors folder, lets the
' user filter them by colour catalog and sort them by catalog or creation time, and applies a
' chosen set to the selected slides or to every slide of the running PowerPoint instance. Editing
' uses two objects: CurrentOriginColorSchemes holds the scheme being edited, and
' CurrentEditColorScheme holds a clone of it that the editor flyout binds to. Reset and Auto
' rebuild that clone from the original. The Loaded handler must run first, because it creates the
' collection and the view that the filter, sort and preview methods all use. Closing the window
' deletes a temp JSON file and releases the ribbon toggle.
Imports System.IO
Imports System.Windows.Media
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows.Media.Effects
Imports System.Windows.Shapes
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports System.Windows
Imports System.Windows.Input
Imports MahApps.Metro
Imports MahApps.Metro.Controls
Imports System.Windows.Threading
Imports NetOffice.OfficeApi.Tools
Imports System.Windows.Data
Imports System.Runtime.InteropServices.Marshal
Imports MahApps.Metro.Controls.Dialogs
Imports Newtonsoft.Json

Partial Public Class ColorLabWindow
    Inherits MetroWindow

#Region "初始化程序集中使用的公用变量和值"
    ''' <summary>
    ''' Office's per-user Theme Colors folder, with a trailing separator; both reading and (through
    ''' Save/SaveCopy) writing of schemes use it.
    ''' </summary>
    Public Shared ThemeColorsFolderPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft\Templates\Document Themes\Theme Colors\")
    ''' <summary>
    ''' Backing store for the list box; it is created in Loaded and cleared and refilled from disk
    ''' by UseOfflineColorLibrary.
    ''' </summary>
    Dim ColorSchemesCollection As ObservableCollection(Of PowerPointColorSchemes)
    ''' <summary>
    ''' Default view over the collection; filtering and sorting live here, so they stay in force
    ''' when the collection is cleared and refilled.
    ''' </summary>
    Dim ColorSchemesView As ListCollectionView
    ''' <summary>
    ''' A dependency property, so replacing the edit scheme with a new clone notifies the flyout's
    ''' bindings; the default is Nothing until an edit starts.
    ''' </summary>
    Public Shared ReadOnly CurrentEditColorSchemeProperty As DependencyProperty = DependencyProperty.Register("CurrentEditColorScheme", GetType(PowerPointColorSchemes), GetType(ColorLabWindow), New PropertyMetadata(Nothing))
    Public Property CurrentEditColorScheme As PowerPointColorSchemes
        Get
            Return GetValue(CurrentEditColorSchemeProperty)
        End Get
        Set(value As PowerPointColorSchemes)
            SetValue(CurrentEditColorSchemeProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Source for Reset and Auto; IsOpenChanged sets it back to Nothing whenever the flyout closes.
    ''' </summary>
    Dim CurrentOriginColorSchemes As PowerPointColorSchemes = Nothing
    ''' <summary>
    ''' Taken once when the window is constructed; every create and apply path works on this
    ''' PowerPoint instance.
    ''' </summary>
    Dim App As NetOffice.PowerPointApi.Application = NetOffice.PowerPointApi.Application.GetActiveInstance
    ''' <summary>
    ''' Both apply methods share it, and each call overwrites it with its own dialog.
    ''' </summary>
    Dim ProgressDialogController As ProgressDialogController
#End Region

#Region "窗体事件处理"
    ''' <summary>
    ''' 窗体加载过程
    ''' </summary>
    Private Sub MetroWindowColorLab_Loaded(sender As Object, e As RoutedEventArgs) Handles MetroWindowColorLab.Loaded

        ' 将窗体上下文设为实例本身，这样才可以正确的绑定属性
        Me.DataContext = Me

        ' 创建主题颜色预览
        ColorSchemesCollection = New ObservableCollection(Of PowerPointColorSchemes)
        ListBoxColorSchemes.ItemsSource = ColorSchemesCollection
        ' ItemsSource is set first so that the default view is requested for this same collection.
        ColorSchemesView = CollectionViewSource.GetDefaultView(ListBoxColorSchemes.ItemsSource)

        ' 使用离线主题颜色库
        UseOfflineColorLibrary()

        ' 使用离线主题颜色时按目录分类
        SortListBoxColorSchemes()

        ' 刷新中央预览区域
        RefreshPreviewGrid()

    End Sub

    Private Sub MetroWindowColorLab_Closed(sender As Object, e As EventArgs) Handles MetroWindowColorLab.Closed
        ' Any failing statement is skipped and the next one still runs, so the ribbon state is
        ' reset even if the delete fails.
        On Error Resume Next

        ' 删除工作文件
        File.Delete(ThisAddIn.TempColorLabJson)

        ' 更新功能区图标状态
        ThisAddIn.ToggleButtonColorLabPressed = False
        ' Makes the ribbon re-query this control, so the toggle shows the released state.
        ThisAddIn.RibbonUI.InvalidateControl("RibbonButtonColorLab")
    End Sub
#End Region

#Region "筛选器和预览器"
    ''' <summary>
    ''' 在选择按颜色筛选主题，过滤器的值会发生变化，每个过滤器都是一个椭圆。
    ''' 在所有的椭圆中，只有一个椭圆具有填充色，该填充色来自于边框色，其他的椭圆
    ''' 都是透明的。
    ''' 
    ''' 过滤器的值此时由 CurrentFilterRectangle 这个椭圆保存，该过程会筛选主题，
    ''' 只展示与 CurrentFilterRectangle 名称相同的颜色主题（比如都是橙色类型的）
    ''' 
    ''' </summary>
    Private Sub Filter_PreviewMouseUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles Red.PreviewMouseUp, Orange.PreviewMouseUp, Yellow.PreviewMouseUp, Green.PreviewMouseUp, Blue.PreviewMouseUp, Purple.PreviewMouseUp
        ' Each filter rectangle is named after a catalog value; for example, clicking the
        ' rectangle named Orange keeps only schemes whose Catalog.ToString() is "Orange". The
        ' lambda captures the clicked rectangle.
        Dim CurrentFilterRectangle As Rectangle = TryCast(sender, Rectangle)
        ColorSchemesView.Filter = Function(item)
                                      Dim clrTheme As PowerPointColorSchemes = TryCast(item, PowerPointColorSchemes)
                                      Return clrTheme.Catalog.ToString = CurrentFilterRectangle.Name
                                  End Function
        SetFilterFill(CurrentFilterRectangle)
    End Sub

    Private Sub AllColors_PreviewMouseUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles AllColors.PreviewMouseUp
        ' Removing the filter shows every scheme again; the sort descriptions stay as they are.
        ColorSchemesView.Filter = Nothing
        SetFilterFill(sender)
    End Sub

    ''' <summary>
    ''' Only Rectangle children of gridFilter take part, and other children are left alone. The
    ''' clicked rectangle is matched by Name, not by reference.
    ''' </summary>
    Private Sub SetFilterFill(rectangle As Rectangle)
        Dim filterRectangle As Rectangle
        For Each filterObject As UIElement In gridFilter.Children
            filterRectangle = TryCast(filterObject, Rectangle)
            If filterRectangle IsNot Nothing Then
                If filterRectangle.Name = rectangle.Name Then
                    ' The fill reuses the stroke brush, so the active filter appears filled in its
                    ' own outline colour.
                    filterRectangle.Fill = filterRectangle.Stroke
                Else
                    filterRectangle.Fill = New SolidColorBrush(Colors.Transparent)
                End If
            End If
        Next
        ' The view's Count is taken after filtering, so the first visible scheme is selected; when
        ' nothing matches, the selection is left unchanged.
        If ColorSchemesView.Count > 0 Then ListBoxColorSchemes.SelectedIndex = 0
        RefreshPreviewGrid()
    End Sub

    ''' <summary>
    ''' Shows the "no preview" overlay whenever the filtered view is empty; Hidden keeps its layout
    ''' space.
    ''' </summary>
    Private Sub RefreshPreviewGrid()
        If ColorSchemesView.Count = 0 Then
            Me.GridNoPreview.Visibility = Windows.Visibility.Visible
        Else
            Me.GridNoPreview.Visibility = Windows.Visibility.Hidden
        End If
    End Sub
#End Region

#Region "色彩样式排序"
    Private Sub RefreshListBoxColorSchemes()
        ' IsChecked is a nullable Boolean, and an unset value counts as False here, which selects
        ' the offline library.
        If ToggleSwitchOnline.IsChecked Then
            UseOnlineColorLibrary()
        Else
            UseOfflineColorLibrary()
        End If
    End Sub

    ''' <summary>
    ''' Async Sub handler: it records the selection, awaits the online load, and then sets the
    ''' selection again.
    ''' </summary>
    Private Async Sub UseOnlineColorLibrary() Handles ToggleSwitchOnline.Checked
        Dim LastSelectedItem As PowerPointColorSchemes
        Dim SelectedIndex As Integer = -1

        LastSelectedItem = ListBoxColorSchemes.SelectedItem
        SelectedIndex = ListBoxColorSchemes.SelectedIndex

        ' 将从互联网上下载到的所有颜色主题
        Await LoadStuffOnline()

        ' 重新选中上一次的颜色
        If LastSelectedItem IsNot Nothing Then SelectedIndex = 0
        ' Tracing the code: if an item was selected before the reload, the first item is selected;
        ' if none was, SelectedIndex stays -1, which means no selection.
        ListBoxColorSchemes.SelectedIndex = SelectedIndex
        ListBoxColorSchemes.ScrollIntoView(ListBoxColorSchemes.SelectedItem)
    End Sub

    Private Sub UseOfflineColorLibrary() Handles ToggleSwitchOnline.Unchecked
        Dim ClrTheme As PowerPointColorSchemes

        ' 将所有的 XML 文件读入到离线的缓存当中
        ColorSchemesCollection.Clear()
        ' The folder exists only once Office or this window has saved a theme colour set.
        Directory.CreateDirectory(ThemeColorsFolderPath)
        ' Only files directly in the folder whose extension equals ".xml" are read; subfolders are
        ' not searched.
        For Each FilePath As String In From filename As String In Directory.GetFiles(ThemeColorsFolderPath) Where System.IO.Path.GetExtension(filename) = ".xml"
            ClrTheme = PowerPointColorSchemes.FromXmlFile(FilePath)
            ColorSchemesCollection.Add(ClrTheme)
        Next

        ' The sort is reapplied after each refill, and this also selects the first item.
        SortListBoxColorSchemes()
    End Sub

    ''' <summary>
    ''' An unset check box sorts by creation time.
    ''' </summary>
    Private Sub SortListBoxColorSchemes()
        If CheckBoxSortByColors.IsChecked Then
            SortListBoxColorSchemesByCatalog()
        Else
            SortListBoxColorSchemesByDate()
        End If
    End Sub

    Private Sub SortListBoxColorSchemesByCatalog() Handles CheckBoxSortByColors.Checked
        SortListBoxColorSchemesByWhat("Catalog")
    End Sub

    Private Sub SortListBoxColorSchemesByDate() Handles CheckBoxSortByColors.Unchecked
        SortListBoxColorSchemesByWhat("CreationTime")
    End Sub

    ''' <summary>
    ''' PropertyName is resolved by name on each PowerPointColorSchemes item. Clearing first leaves
    ''' exactly one ascending sort key, and Items.Count reflects the filtered view.
    ''' </summary>
    Private Sub SortListBoxColorSchemesByWhat(PropertyName As String)
        ClearListBoxColorSchemesSort()
        ColorSchemesView.SortDescriptions.Add(New SortDescription(PropertyName, ListSortDirection.Ascending))
        If ListBoxColorSchemes.Items.Count > 0 Then
            ListBoxColorSchemes.SelectedIndex = 0
            ListBoxColorSchemes.ScrollIntoView(ListBoxColorSchemes.SelectedItem)
        End If
    End Sub

    Private Sub ClearListBoxColorSchemesSort()
        ColorSchemesView.SortDescriptions.Clear()
    End Sub
#End Region

#Region "新建色彩主题"
    ''' <summary>
    ''' A left click opens the button's own ContextMenu below it, so the button needs a ContextMenu.
    ''' </summary>
    Private Sub ButtomNewColorTheme_Click(sender As Object, e As RoutedEventArgs) Handles ButtomNewColorTheme.Click
        Dim ColorThemeButton As Button = TryCast(sender, Button)
        With ColorThemeButton.ContextMenu
            .PlacementTarget = ColorThemeButton
            .Placement = Primitives.PlacementMode.Bottom
            .IsOpen = True
        End With
    End Sub

    ''' <summary>
    ''' Handles the right-click path as well; Handled = True stops WPF's default opening, so the
    ''' menu always appears at the same bottom placement.
    ''' </summary>
    Private Sub ButtomNewColorTheme_ContextMenuOpening(sender As Object, e As ContextMenuEventArgs) Handles ButtomNewColorTheme.ContextMenuOpening
        Dim ColorThemeButton As Button = TryCast(sender, Button)
        With ColorThemeButton.ContextMenu
            .PlacementTarget = ColorThemeButton
            .Placement = Primitives.PlacementMode.Bottom
            .IsOpen = True
        End With
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Any COM failure, such as no active window or no slide in the selection, is swallowed, and
    ''' the editor does not open.
    ''' </summary>
    Private Sub CreateNewColorThemeFromSelectedSlide()
        Dim ColorTheme As ThemeColorScheme
        Try
            ' PowerPoint collections are 1-based, so this is the first selected slide.
            ColorTheme = App.ActiveWindow.Selection.SlideRange(1).ThemeColorScheme
            CreateNewColorThemeFromThemeColorScheme(ColorTheme)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CreateNewColorThemeFromMaster()
        Dim ColorTheme As ThemeColorScheme
        Try
            ColorTheme = App.ActivePresentation.SlideMaster.Theme.ThemeColorScheme
            CreateNewColorThemeFromThemeColorScheme(ColorTheme)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CreateNewColorThemeFromThemeColorScheme(ColorTheme As ThemeColorScheme)
        ' The new origin is named after the active presentation; if the user keeps that name,
        ' SaveColorScheme calls Save rather than SaveCopy.
        CurrentOriginColorSchemes = PowerPointColorSchemes.FromColorTheme(ColorTheme)
        CurrentOriginColorSchemes.Name = App.ActivePresentation.Name
        OpenFlyoutEditColorTheme()
    End Sub
#End Region

#Region "应用颜色主题到全部幻灯片"
    Private Sub ApplyAllSlides_Click(sender As Object, e As RoutedEventArgs)
        ' The button's DataContext is the scheme it was templated for; DirectCast throws if the
        ' sender is not a Button.
        ApplyAllSlides(DirectCast(sender, Button).DataContext)
    End Sub
#End Region

#Region "应用颜色主题到图片幻灯片中"
    Private Sub ApplySelectedSlides_Click(sender As Object, e As RoutedEventArgs)
        ApplySelectedSlides(DirectCast(sender, Button).DataContext)
    End Sub
#End Region

#Region "将指定颜色应用到 SlideRange 或所有幻灯片"
    ''' <summary>
    ''' A Nothing argument falls back to CurrentEditColorScheme. Nothing is applied when the
    ''' selection type is ppSelectionNone, but the progress dialog is still shown and closed.
    ''' </summary>
    Private Async Sub ApplySelectedSlides(Optional ColorScheme As PowerPointColorSchemes = Nothing)

        ProgressDialogController = Await DialogCoordinator.Instance.ShowProgressAsync(Me, "正在应用预设的颜色主题", "正在将预设的颜色主题应用到幻灯片上")

        With App.ActiveWindow
            ' Slides change whenever something is selected: slides in the thumbnail pane, or shapes
            ' or text on a slide. A Nothing argument falls back to the scheme in the editor.
            If .Selection.Type <> NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionNone Then ApplySlidesColorScheme(.Selection.SlideRange, If(ColorScheme Is Nothing, CurrentEditColorScheme, ColorScheme))
        End With

        ProgressDialogController.SetMessage("从 Web 下载颜色主题库")

        Await ProgressDialogController.CloseAsync()
    End Sub

    Private Async Sub ApplyAllSlides(Optional ColorScheme As PowerPointColorSchemes = Nothing)


        ProgressDialogController = Await DialogCoordinator.Instance.ShowProgressAsync(Me, "正在应用预设的颜色主题", "正在将预设的颜色主题应用到幻灯片上")

        ' Slides.Range with no arguments returns a range covering every slide of the presentation.
        ApplySlidesColorScheme(App.ActivePresentation.Slides.Range, If(ColorScheme Is Nothing, CurrentEditColorScheme, ColorScheme))

        ProgressDialogController.SetMessage("从 Web 下载颜色主题库")

        Await ProgressDialogController.CloseAsync()

    End Sub

    ''' <summary>
    ''' Each slide's own ThemeColorScheme is updated, one slide at a time.
    ''' </summary>
    Private Sub ApplySlidesColorScheme(slides As NetOffice.PowerPointApi.SlideRange, colorScheme As PowerPointColorSchemes)
        For Each Slide As Slide In slides
            ApplyThemeColorScheme(Slide.ThemeColorScheme, colorScheme)
        Next
    End Sub

    ''' <summary>
    ''' The Try wraps the whole loop, so one failing colour stops the remaining colours for that
    ''' slide only; the caller still moves on to the next slide.
    ''' </summary>
    Private Sub ApplyThemeColorScheme(ThemeColorScheme As ThemeColorScheme, ColorSchemes As PowerPointColorSchemes)
        Try
            With ThemeColorScheme
                For Each ClrScheme As PowerPointColorScheme In ColorSchemes.List
                    ' ClrScheme.Index selects the theme colour slot, and the WPF colour is
                    ' converted to the integer the COM RGB property takes.
                    .Colors(ClrScheme.Index).RGB = CInt(RGB.FromColor(ClrScheme.Color).ToLong)
                Next
            End With
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "编辑颜色主题"
    Private Sub EditSelectedColorScheme()
        ' TryCast yields Nothing when nothing is selected, and OpenFlyoutEditColorTheme then does
        ' nothing.
        CurrentOriginColorSchemes = TryCast(ListBoxColorSchemes.SelectedItem, PowerPointColorSchemes)
        OpenFlyoutEditColorTheme()
    End Sub

    Private Sub OpenFlyoutEditColorTheme()
        ' In a single-line If, every colon-separated statement belongs to Then, so the flyout
        ' opens and the clone is made only when an origin exists.
        If CurrentOriginColorSchemes IsNot Nothing Then flyoutEditColorTheme.IsOpen = True : ResetCurrentEditColorSchemeToOringal()
    End Sub

    Private Async Sub DeleteSelectedColorScheme()

        Dim Result = Await DialogCoordinator.Instance.ShowMessageAsync(Me, "确定要删除该颜色主题吗？", $"将颜色主题 ""{CurrentOriginColorSchemes.Name}"" 放入回收站。", MessageDialogStyle.AffirmativeAndNegative)
        ' Any result other than Negative goes on to delete the file and remove the scheme from the
        ' list.
        If Result = MessageDialogResult.Negative Then Exit Sub

        File.Delete(CurrentOriginColorSchemes.FilePath)
        ColorSchemesCollection.Remove(CurrentOriginColorSchemes)
    End Sub
#End Region

#Region "在预设颜色方案下双击应用"
    Private Sub ListBoxColorSchemes_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles ListBoxColorSchemes.MouseDoubleClick
        ' Only a double-click with the left button held opens the editor.
        Select Case e.LeftButton
            Case MouseButtonState.Pressed
                EditSelectedColorScheme()
            Case Else
        End Select
    End Sub
#End Region

#Region "修改色彩主题编辑器中的色彩"
    ''' <summary>
    ''' The swatch's existing SolidColorBrush is changed in place rather than replaced; cancelling
    ''' the picker leaves its colour as it was.
    ''' </summary>
    Private Sub ColorScheme_PreviewMouseUp(sender As Object, e As MouseButtonEventArgs)
        Dim CurrentColorRectangle As Rectangle = TryCast(sender, Rectangle)
        Dim CurrentColor As Media.Color

        ' 找到控件中的当前的色彩
        CurrentColor = TryCast(CurrentColorRectangle.Fill, SolidColorBrush).Color

        ' 打开色彩编辑器窗体
        Dim wind As New ColorPickerDialog() With {
                .StartingColor = CurrentColor,
                .Owner = Me
        }

        ' 将选定的色彩
        If wind.ShowDialog = True Then TryCast(CurrentColorRectangle.Fill, SolidColorBrush).Color = wind.SelectedColor
    End Sub
#End Region

#Region "重置到原始的色彩"
    Private Sub ResetCurrentEditColorSchemeToOringal() Handles ButtonResetColorScheme.Click
        ' The editor works on a clone, so the original stays unchanged until it is saved.
        SetValue(CurrentEditColorSchemeProperty, CurrentOriginColorSchemes.Clone)
    End Sub
#End Region

#Region "保存颜色编辑"
    ''' <summary>
    ''' Keeping the original name overwrites the scheme with Save, and a new name writes a copy with
    ''' SaveCopy. The method then reloads the list when offline, closes the flyout (which clears the
    ''' origin), reselects the scheme by name and applies it to all slides.
    ''' </summary>
    Private Sub SaveColorScheme(sender As Object, e As RoutedEventArgs) Handles ButtonSaveColorScheme.Click
        ' 保存已经更改的颜色主题到文件系统
        ' 保存完成之后会提示有关结果
        Dim NewColorSchemeName As String = CurrentEditColorScheme.Name

        ' 1. 保存原色彩
        ' 2. 将编辑后的色彩以新名称另存到 Office 色彩主题文件夹，端看
        If NewColorSchemeName = CurrentOriginColorSchemes.Name Then
            CurrentEditColorScheme.Save()
        Else
            CurrentEditColorScheme.SaveCopy()
        End If

        ' 切换到离线主题
        If Not CBool(ToggleSwitchOnline.IsChecked) Then UseOfflineColorLibrary()

        ' 关闭编辑窗体
        flyoutEditColorTheme.IsOpen = False

        ' 找到这种颜色所在的列表框位置并设定为选定
        ListBoxColorSchemes.SelectedItem = ColorSchemesCollection.Where(Function(m_ColorSchemes) m_ColorSchemes.Name.Equals(NewColorSchemeName)).FirstOrDefault()

        ' 应用全部

        ApplyAllSlides(CurrentEditColorScheme)
    End Sub
#End Region

#Region "自动生成颜色方案"
#Region "重设颜色到初始状态"
    ''' <summary>
    ''' Clearing the origin here means Reset, Auto and Delete have no origin to work from once the
    ''' flyout has closed.
    ''' </summary>
    Private Sub flyoutEditColorTheme_IsOpenChanged(sender As Object, e As EventArgs) Handles flyoutEditColorTheme.IsOpenChanged
        ' 如果在关闭状态
        If Not flyoutEditColorTheme.IsOpen Then CurrentOriginColorSchemes = Nothing
    End Sub

    ''' <summary>
    ''' Pressing the left button on the flyout drags the whole window.
    ''' </summary>
    Private Sub flyoutEditColorTheme_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles flyoutEditColorTheme.MouseDown

        Select Case e.LeftButton
            Case MouseButtonState.Pressed : Me.DragMove()
            Case Else
        End Select

    End Sub

#End Region

#Region "自动匹配一个颜色的补色"
    ''' <summary>
    ''' 自动生成主题中的颜色
    ''' </summary>
    Private Sub AutoColorSchemes() Handles ButtonAutoColorScheme.Click
        ' Starts from the original scheme, keeps the user's current slot 4 colour as the key, and
        ' derives slots 5 to 9 from its HSV. H is in degrees (see Mod 360), and S and V are on a
        ' 0–100 scale (see ClampToRange).
        Dim tempColorScheme As PowerPointColorSchemes
        Dim KeyColor As System.Windows.Media.Color
        Dim KeyHSV As HSV

        tempColorScheme = CurrentOriginColorSchemes.Clone

        ' Slot 4 is the only colour carried over from the edited scheme; slots 5–9 are rebuilt,
        ' and the other slots keep the original's colours.
        tempColorScheme.List(4).Color = CurrentEditColorScheme.List(4).Color

        KeyHSV = HSV.FromColor(tempColorScheme.List(4).Color)

        tempColorScheme.List(5).Color = DoMatch1(KeyHSV).ToColor
        tempColorScheme.List(6).Color = DoMatch2(KeyHSV).ToColor
        tempColorScheme.List(7).Color = DoMatch3(KeyHSV).ToColor
        tempColorScheme.List(8).Color = DoMatch4(KeyHSV).ToColor
        tempColorScheme.List(9).Color = DoMatch5(KeyHSV).ToColor

        ' Setting a new clone changes the property value, so the bound editor refreshes.
        SetValue(CurrentEditColorSchemeProperty, tempColorScheme.Clone)
    End Sub

    ''' <summary>
    ''' Same hue and saturation, with V moved 30 toward the middle. For example, V=80 gives 50 and
    ''' V=40 gives 70; V=70 is not above 70, so it gives 100.
    ''' </summary>
    Private Function DoMatch1(hs As HSV) As HSV
        Dim Match1 As HSV
        ' 方案 1
        With Match1
            .S = hs.S ' 5
            .H = hs.H ' 5
            .V = If(hs.V > 70, hs.V - 30, hs.V + 30) ' 20
        End With
        Return Match1
    End Function

    ''' <summary>
    ''' Starts from DoMatch1's result, then overrides it by hue band. VB Case ranges are inclusive
    ''' and the first match wins, so H=220 takes the 220–300 branch and H=300 takes the &gt;=300
    ''' branch.
    ''' </summary>
    Private Function DoMatch2(hs As HSV) As HSV
        Dim Match2 As HSV
        With Match2
            ' 方案 1
            .S = hs.S ' 5
            .H = hs.H ' 5
            .V = If(hs.V > 70, hs.V - 30, hs.V + 30) ' 20
            ' 方案 2
            Select Case hs.H
                Case Is >= 300
                    .S = If(hs.S > 50, hs.S - 40, hs.S + 40)        ' 40
                    ' For example, H=300 gives (300+20) Mod 360 = 320, and H=350 wraps to 10.
                    .H = (hs.H + 20) Mod 360                        ' 20
                    .V = hs.V
                Case 220 To 300
                    .H = hs.H
                    ' The clamp keeps S within 0–100; for example, S=30 gives 0.
                    .S = ClampToRange(hs.S - 40, 100)                                 ' 40
                    .V = hs.V
                Case 180 To 220
                    ' H from 180 to 220 maps to 20–60, so the hue never goes negative; for
                    ' example, H=200, S=60, V=50 gives H=40, S=60, V=50.
                    .H = hs.H - 160                                ' 160
                    .V = hs.V
                    .S = hs.S
                Case 60 To 180
                    .H = hs.H - 40                                  ' 40
                    .S = hs.S
                    .V = hs.V
                Case 30 To 60
                    ' H from 30 to 60 maps to 180–210, with S lowered by 30 and V lowered by 20,
                    ' both clamped.
                    .H = hs.H + 150                                 ' 150
                    .S = ClampToRange(hs.S - 30, 100)                                 ' 30
                    .V = ClampToRange(hs.V - 20, 100)                                 ' 20
                Case 0 To 30
                    .H = hs.H + 30                                  ' 30
                    .S = hs.S
                    .V = hs.V
            End Select
        End With
        Return Match2
    End Function

    ''' <summary>
    ''' Uses the same hue bands as DoMatch2, but V is moved 30 toward the middle in every band
    ''' except 30–60, where it rises by 20 with a clamp. For example, H=40, S=70, V=60 gives H=190,
    ''' S=20, V=80.
    ''' </summary>
    Private Function DoMatch3(hs As HSV) As HSV
        Dim Match3 As HSV

        Select Case hs.H
            Case Is >= 300
                Match3.S = If(hs.S > 50, hs.S - 40, hs.S + 40)        ' 40
                Match3.H = (hs.H + 20) Mod 360                        ' 20
                Match3.V = If(hs.V > 70, hs.V - 30, hs.V + 30)        ' 30
            Case 220 To 300
                Match3.H = hs.H
                Match3.S = ClampToRange(hs.S - 40, 100)                                 ' 40
                Match3.V = If(hs.V > 70, hs.V - 30, hs.V + 30)        ' 30
            Case 180 To 220
                Match3.H = hs.H - 160                                ' 160
                Match3.S = hs.S
                Match3.V = If(hs.V > 70, hs.V - 30, hs.V + 30)        ' 30
            Case 60 To 180
                Match3.H = hs.H - 40                                  ' 40
                Match3.S = hs.S
                Match3.V = If(hs.V > 70, hs.V - 30, hs.V + 30)        ' 30
            Case 30 To 60
                Match3.H = hs.H + 150                                 ' 150
                Match3.S = ClampToRange(hs.S - 50, 100)                                 ' 50
                Match3.V = ClampToRange(hs.V + 20, 100)                                 ' 20
            Case 0 To 30
                Match3.H = hs.H + 30                                  ' 30
                Match3.S = hs.S
                Match3.V = If(hs.V > 70, hs.V - 30, hs.V + 30)        ' 30
        End Select

        Return Match3
    End Function

    ''' <summary>
    ''' A grey (H=0, S=0) with inverted value; for example, V=80 gives V=20.
    ''' </summary>
    Private Function DoMatch4(hs As HSV) As HSV
        Dim Match4 As HSV
        Match4.H = 0
        Match4.S = 0
        Match4.V = 100 - hs.V
        Return Match4
    End Function

    ''' <summary>
    ''' A grey with the same value as the key colour.
    ''' </summary>
    Private Function DoMatch5(hs As HSV) As HSV
        Dim Match5 As HSV
        With Match5
            .H = 0
            .S = 0
            .V = hs.V
        End With
        Return Match5
    End Function

    ''' <summary>
    ''' Limits x to the range 0..m; for example, with m=100, -10 gives 0 and 130 gives 100.
    ''' </summary>
    Private Function ClampToRange(x As Integer, m As Integer) As Integer
        If x > m Then
            Return m
        ElseIf x < 0 Then
            Return 0
        Else
            Return x
        End If
    End Function

#End Region

#End Region

#Region "内部方法"
    Private Sub ButtonExportJson_Click(sender As Object, e As RoutedEventArgs) Handles ButtonExportJson.Click
        Dim settings As JsonSerializerSettings = New Newtonsoft.Json.JsonSerializerSettings() With {
                .TypeNameHandling = TypeNameHandling.All
        }

        ' Serialises the whole collection, not the filtered view, so every loaded scheme is copied
        ' to the clipboard.
        Clipboard.SetText(JsonConvert.SerializeObject(ColorSchemesCollection))
    End Sub

    Private Sub TextBlockAuthor_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Dim textBlock As TextBlock = TryCast(sender, TextBlock)
        Dim colorScheme As PowerPointColorSchemes = TryCast(textBlock.DataContext, PowerPointColorSchemes)

        ' The two checks are independent, so a scheme that has both an author URL and a file path
        ' opens both.
        If Not String.IsNullOrWhiteSpace(colorScheme.AuthorUrl) Then Process.Start(colorScheme.AuthorUrl)
        If Not String.IsNullOrWhiteSpace(colorScheme.FilePath) Then WindowsExplorer.OpenFilePath(colorScheme.FilePath)
    End Sub
#End Region

End Class
