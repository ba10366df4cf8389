' A MahApps Metro window that applies one setting across the text of the active PowerPoint
' presentation: either East Asian and Latin font names, or paragraph line spacing. The selected
' tab of TabsOnekey decides which. ApplyUniform sends each text frame to ApplyFont for tab 0 or to
' ApplyLinespace for tab 1. Shapes reach ApplyUniform through ingroup, which recurses into groups,
' and nongroup, which picks the text frames out of tables, SmartArt, charts or the shape itself.
' ApplyFont writes whatever EastAsianFontName and LatinFontName hold, and ApplyFontTheme is the
' code that fills those fields. Font choices and spacing values are restored from settings on Load
' and saved back on Close.
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports System.Windows
Imports System.Windows.Media
Imports System.Runtime.InteropServices
Imports NetOffice
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports System.Xml

Public Class OnekeyLibraryWindow
    Inherits MahApps.Metro.Controls.MetroWindow

    ''' <summary>
    ''' 应用程序信息节点名
    ''' </summary>
    Dim app_Sec As String = "OnekeyLibrary"
    ''' <summary>
    ''' 当前 Application 对象
    ''' </summary>
    ''' <remarks></remarks>
    Dim App As NetOffice.PowerPointApi.Application = NetOffice.PowerPointApi.Application.GetActiveInstance

    ''' <summary>
    ''' 当前活动演示文稿
    ''' </summary>
    ''' <remarks></remarks>
    Dim Pres As Presentation = App.ActivePresentation
    ''' <summary>
    ''' 当前 DocumentWindow
    ''' </summary>
    ''' <remarks></remarks>
    Dim Wnd As DocumentWindow = App.ActiveWindow
    ''' <summary>
    ''' 临时文件
    ''' </summary>
    Dim tmpXml As String = System.IO.Path.Combine(ThisAddIn.TempFolder, "Temp.xml")
    ''' <summary>
    ''' 东亚字体
    ''' </summary>
    ''' <remarks></remarks>
    Dim EastAsianFontName As String
    ''' <summary>
    ''' 拉丁字体
    ''' </summary>
    ''' <remarks></remarks>
    Dim LatinFontName As String
    ''' <summary>
    ''' One list instance serves as ItemsSource for both font combo boxes, and Loaded searches it by
    ''' Name to restore the saved selections.
    ''' </summary>
    Dim systemFonts As FontList

    ''' <summary>
    ''' 载入系统中的所有字体到容器中
    ''' </summary>
    ''' <remarks></remarks>
    Sub LoadSystemFonts()
        systemFonts = New FontList
        ComboBoxChineseFont.ItemsSource = systemFonts
        ComboBoxEnglishFont.ItemsSource = systemFonts
    End Sub

    Private Sub MetroWindowOnekeyLibrary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' VB's And and Or do not short-circuit, so Wnd.Selection is evaluated even when slides
            ' exist. Any exception from these COM calls falls into the Catch and disables the
            ' button.
            ButtonApply.IsEnabled = Not Pres.ReadOnly And (Pres.Slides.Count > 0 Or Wnd.Selection.SlideRange.Count > 0)
        Catch ex As Exception
            ButtonApply.IsEnabled = False
        End Try
    End Sub

    Private Sub MetroWindowOnekeyLibrary_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Resume Next lets each SaveSetting run on its own. If a combo box has no selection,
        ' TryCast yields Nothing and .Name throws, so only that one entry is skipped.
        On Error Resume Next

        SaveSetting("Fenvolix Tools", app_Sec, "ComboBoxChineseFont", TryCast(ComboBoxChineseFont.SelectedItem, FontName).Name)
        SaveSetting("Fenvolix Tools", app_Sec, "ComboBoxEnglishFont", TryCast(ComboBoxEnglishFont.SelectedItem, FontName).Name)


        SaveSetting("Fenvolix Tools", app_Sec, "numPara", numPara.Value)
        SaveSetting("Fenvolix Tools", app_Sec, "numParaBefore", numParaBefore.Value)
        SaveSetting("Fenvolix Tools", app_Sec, "numParaAfter", numParaAfter.Value)

    End Sub

    Private Sub MetroWindowOnekeyLibrary_Loaded(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Loaded
        SlidesSelector.SetApplication(App)

        LoadSystemFonts()

        Dim ChineseFontName As String = GetSetting("Fenvolix Tools", app_Sec, "ComboBoxChineseFont", "微软雅黑")
        Dim EnglishFontName As String = GetSetting("Fenvolix Tools", app_Sec, "ComboBoxEnglishFont", "Arial")
        ' FirstOrDefault gives Nothing when the saved or default name is not installed, so the
        ' combo box is left with no selection.
        ComboBoxChineseFont.SelectedItem = systemFonts.Where(Function(fontname) fontname.Name = ChineseFontName).FirstOrDefault
        ComboBoxEnglishFont.SelectedItem = systemFonts.Where(Function(fontname) fontname.Name = EnglishFontName).FirstOrDefault


        ' GetSetting returns strings, and VB converts them implicitly for Value. When nothing is
        ' saved yet, the values are 1.2, 0 and 0.
        numPara.Value = GetSetting("Fenvolix Tools", app_Sec, "numPara", 1.2)
        numParaBefore.Value = GetSetting("Fenvolix Tools", app_Sec, "numParaBefore", 0)
        numParaAfter.Value = GetSetting("Fenvolix Tools", app_Sec, "numParaAfter", 0)

    End Sub

    Private Async Sub ButtonOK_Click(sender As Object, e As RoutedEventArgs) Handles ButtonApply.Click
        ' The handler is marked Async but awaits nothing, so the call runs synchronously on the UI
        ' thread.
        ApplyUniformToSlides(sender, e)
    End Sub

    Private Sub ButtonExit_Click(sender As Object, e As RoutedEventArgs) Handles ButtonExit.Click
        Me.Close()
    End Sub

#Region "非组合内形状处理"

    Private Sub nongroup(ByRef Shp As Shape)
        With Shp
            ' Tables are handled cell by cell, SmartArt through every node in AllNodes, and charts
            ' only through the chart area's text frame. Any other type uses the shape's own
            ' TextFrame2.
            Select Case .Type
                Case MsoShapeType.msoTable
                    For Each Ro As NetOffice.PowerPointApi.Row In .Table.Rows
                        For Each Ce As NetOffice.PowerPointApi.Cell In Ro.Cells
                            ApplyUniform(Ce.Shape.TextFrame2)
                        Next
                    Next
                Case MsoShapeType.msoSmartArt
                    For Each node As NetOffice.OfficeApi.SmartArtNode In .SmartArt.AllNodes
                        ApplyUniform(node.TextFrame2)
                    Next
                Case MsoShapeType.msoChart
                    ApplyUniform(Shp.Chart.ChartArea.Format.TextFrame2)
                Case Else
                    ApplyUniform(Shp.TextFrame2)
            End Select
        End With
    End Sub

#End Region

#Region "组合内形状处理"

    Private Sub ingroup(ByRef myshp As Shape)
        ' Recursion handles groups nested to any depth. Only leaf shapes reach nongroup.
        For Each shp As Shape In myshp.GroupItems
            If shp.Type = MsoShapeType.msoGroup Then
                ingroup(shp)
            Else
                nongroup(shp)
            End If
        Next shp
    End Sub

    Private Sub ApplyUniform(ByRef TextFrame As Object)
        ' A tab index other than 0 or 1 leaves the text frame untouched.
        Select Case TabsOnekey.SelectedIndex
            Case 0
                ApplyFont(TextFrame)
            Case 1
                ApplyLinespace(TextFrame)
        End Select

    End Sub
#End Region


    Private Sub ComboBoxChineseFont_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ComboBoxChineseFont.SelectionChanged
        Try
            ' When the selection is Nothing, the TryCast result throws, and the empty Catch leaves
            ' the preview label's font unchanged.
            LabelChineseFont.FontFamily = TryCast(ComboBoxChineseFont.SelectedItem, FontName).FontFamilyName
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ComboBoxEnglishFont_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ComboBoxEnglishFont.SelectionChanged
        Try
            LabelEnglishFont.FontFamily = TryCast(ComboBoxEnglishFont.SelectedItem, FontName).FontFamilyName
        Catch ex As Exception

        End Try

    End Sub

#Region "字体设置"

    ''' <summary>
    ''' With RadFontUseTheme checked, the chosen fonts are written into the theme's major and minor
    ''' fonts and complex-script names are cleared. The scheme then makes a round trip through a
    ''' temp XML file to strip every a:font element, which holds per-script overrides, before being
    ''' reloaded. Otherwise the fields simply get the literal chosen names. Any exception is
    ''' swallowed and leaves the fields as they were.
    ''' </summary>
    Private Sub ApplyFontTheme(themeFontScheme As ThemeFontScheme)
        Try
            Dim defaultChineseFontName As String = TryCast(ComboBoxChineseFont.SelectedItem, FontName).Name
            Dim defaultEnglishFontName As String = TryCast(ComboBoxEnglishFont.SelectedItem, FontName).Name

            If RadFontUseTheme.IsChecked Then
                ' 创建空白XML
                Dim xmlDoc As XmlDocument = New XmlDocument
                ' With no resolver set, no external resources referenced by the file are fetched
                ' while loading it.
                xmlDoc.XmlResolver = Nothing

                With themeFontScheme
                    .MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name = defaultEnglishFontName '设置英文标题西文字体
                    .MajorFont(MsoFontLanguageIndex.msoThemeEastAsian).Name = defaultChineseFontName   '设置中文标题东亚字体
                    .MajorFont(MsoFontLanguageIndex.msoThemeComplexScript).Name = ""   '设置标题中复杂文字脚本不设置字体

                    .MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name = defaultEnglishFontName '设置英文正文西文字体
                    .MinorFont(MsoFontLanguageIndex.msoThemeEastAsian).Name = defaultChineseFontName   '设置中文正文东亚字体
                    .MinorFont(MsoFontLanguageIndex.msoThemeComplexScript).Name = ""   '设置正文中复杂文字脚本不设置字体

                    .Save(tmpXml)
                    xmlDoc.Load(tmpXml)

                    Dim xmlNsmgr As New XmlNamespaceManager(xmlDoc.NameTable)
                    xmlNsmgr.AddNamespace("a", "http://schemas.openxmlformats.org/drawingml/2006/main")

                    Dim fontNodes As XmlNodeList = xmlDoc.SelectNodes("//a:font", xmlNsmgr)
                    ' Removing nodes from last to first avoids relying on how the node list
                    ' behaves after earlier removals.
                    For i As Integer = fontNodes.Count - 1 To 0 Step -1
                        fontNodes(i).ParentNode.RemoveChild(fontNodes(i))
                    Next

                    xmlDoc.Save(tmpXml)
                    ' Loading the edited file applies the stripped scheme back to the theme, and
                    ' the temp file is then deleted.
                    .Load(tmpXml)
                    IO.File.Delete(tmpXml)
                End With

                ' These are DrawingML theme references to the minor (body) East Asian and Latin
                ' fonts, so text follows the theme rather than a fixed name.
                EastAsianFontName = "+mn-ea"
                LatinFontName = "+mn-lt"
            Else
                EastAsianFontName = defaultChineseFontName
                LatinFontName = defaultEnglishFontName
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' textFrame is late-bound as Object so the same code serves the TextFrame2 of shapes, cells,
    ''' SmartArt nodes and chart areas. Resume Next skips any property that a given frame rejects.
    ''' </summary>
    Private Sub ApplyFont(ByRef textFrame As Object)
        On Error Resume Next

        Dim fntAttr As Object = textFrame.TextRange.Font

        If CheckboxChineseFont.IsChecked Then  '处理中文字体名称
            ' Complex-script text is given the East Asian name along with NameFarEast.
            fntAttr.NameComplexScript = EastAsianFontName
            fntAttr.NameFarEast = EastAsianFontName
        End If

        If CheckboxEnglishFont.IsChecked Then '处理英文字体名称
            fntAttr.NameAscii = LatinFontName
            fntAttr.NameOther = LatinFontName
        End If

        Erase fntAttr

        On Error GoTo 0
    End Sub

#End Region

    Private Sub ApplyLinespace(ByRef TextFrame As Object)
        On Error Resume Next

        '获取TextFrameNeRange对象的父对象 shape
        Dim myShape As Shape = TextFrame.Parent

        ' Title placeholders are left alone: placeholders named like *Title*, 标题* or 竖排标题*.
        ' Spacing goes to the shape's whole TextFrame text, not only to the frame that was passed
        ' in.
        With myShape
            '排除不需要处理的形状
            If Not (.Type = MsoShapeType.msoPlaceholder And (.Name Like "*Title*" Or .Name Like "标题*" Or .Name Like "竖排标题*")) Then

                '设置段前段后行距
                With .TextFrame.TextRange.ParagraphFormat
                    ' With LineRuleWithin on, SpaceWithin counts in lines, so 1.2 gives 1.2-line
                    ' spacing.
                    .LineRuleWithin = MsoTriState.msoTrue
                    .SpaceWithin = numPara.Value
                    .SpaceBefore = numParaBefore.Value
                    .SpaceAfter = numParaAfter.Value
                End With

            End If
        End With

        On Error GoTo 0

    End Sub


End Class
