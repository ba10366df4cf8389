' Generates a chain of intermediate shapes between two selected PowerPoint shapes, stepping
' geometry, fill, line, text, glow, reflection, shadow, soft edge, 3D and adjustment values
' linearly from the first shape to the second, and can add an animation sequence over them. Each
' time the window is activated, Initialize2Shps re-reads the active window's selection, requires
' exactly two shapes, and enables the property groups both shapes support through InitializeBol
' and InitializeCls. ButtonOK_Click reads both shapes with GetTween, turns them into per-step
' increments with GetAverage, then writes start plus i times step onto each duplicate. The fields
' Wnd, oShps, oSh1 and oSh2 are filled by Initialize2Shps and must be set before ButtonOK_Click
' runs. The CanCheckAll and CanCheckEach flags stop the group checkbox handlers from re-triggering
' each other.
Imports System.Windows
Imports MahApps.Metro.Controls.Dialogs
Imports MahApps.Metro
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.PowerPointApi
Imports System.Windows.Controls
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.OfficeApi
Public Class TweenWindow

    '变量声明
    Const app_Sec As String = "Tween"
    ''' <summary>
    ''' Refreshed on every activation from the active PowerPoint window, then used for the undo
    ''' entry in ButtonOK_Click.
    ''' </summary>
    Private Wnd As DocumentWindow
    Private oSel As Selection
    Private oShps As ShapeRange
    ''' <summary>
    ''' Start and end shapes of the tween, taken as items 1 and 2 of the selection.
    ''' </summary>
    Private oSh1, oSh2 As Shape, oShpsElse As ShapeRange
    ''' <summary>
    ''' Re-entrancy guards: setting IsChecked in code raises the other checkbox handlers, and these
    ''' flags tell each handler to ignore changes it did not start.
    ''' </summary>
    Private CanCheckAll As Boolean = True, CanCheckEach As Boolean = True

#Region "枚举"
    '遍历可用的属性
    Private bolFill, bolLine, bolText, bolShadow, bolReflection, bolGlow, bolSoftEdge,
    bol3D, bol3DRotation, bolAdjustments As Boolean
#End Region

    '初始化窗口时读取有关设置
    Private Sub MetroWindowAnimationTween_Initialized(sender As Object, e As System.EventArgs) _
        Handles Me.Initialized
        ' Saved values are loaded here, before the window is shown, so the controls open with the
        ' last-used settings.
        InitializeSettings()
    End Sub

    '关闭
    Private Sub MetroWindowAnimationTween_Closed(sender As Object, e As System.EventArgs) _
        Handles Me.Closed
        '保存有关设置
        SaveSetting("Fenvolix Tools", app_Sec, "chkAddEffect", chkAddEffect.IsChecked)
        ' SaveSetting stores these values as strings, and InitializeSettings converts them back
        ' with CBool and CDbl.
        SaveSetting("Fenvolix Tools", app_Sec, "txtEffectDur", txtEffectDur.Value)
        SaveSetting("Fenvolix Tools", app_Sec, "txtTweenNum", txtTweenNum.Value)
    End Sub

    '激活窗口
    Private Sub MetroWindowAnimationTween_Activated(sender As Object, e As System.EventArgs) _
        Handles Me.Activated
        ' Activated fires every time focus returns, so the user can change the selection in
        ' PowerPoint and come back without reopening the window.
        Initialize2Shps()
    End Sub


#Region "UI上的CheckBoxAll和Each互动"
    '全选（单对象）
    Private Sub CheckBoxAll_Checked(sender As Object, e As RoutedEventArgs)
        ' When CheckBoxEach_CheckedChange sets this box, CanCheckAll is False, so the cascade to
        ' the items is skipped.
        If CanCheckAll Then  'CheckBoxEach发起的操作不再响应
            ' Keeps each item's change from recounting and resetting this box partway through the
            ' loop.
            CanCheckEach = False
            Dim CheckBoxAll As CheckBox = TryCast(sender, CheckBox)
            Dim parent As Panel = TryCast(CheckBoxAll.Parent, Panel)

            ' Every child of the panel must be a CheckBox, because the For Each casts each child;
            ' only those tagged "Each" are changed.
            For Each b As CheckBox In parent.Children
                If b.Tag = "Each" Then
                    b.IsChecked = True
                End If
            Next

            CanCheckEach = True
        End If
    End Sub

    '全不选（单对象）
    Private Sub CheckBoxAll_Unchecked(sender As Object, e As RoutedEventArgs)
        ' Mirror of CheckBoxAll_Checked that clears every item in the group, using the same guard.
        If CanCheckAll Then  'CheckBoxEach发起的操作不再响应
            CanCheckEach = False
            Dim CheckBoxAll As CheckBox = TryCast(sender, CheckBox)
            Dim parent As Panel = TryCast(CheckBoxAll.Parent, Panel)

            For Each b As CheckBox In parent.Children
                If b.Tag = "Each" Then
                    b.IsChecked = False
                End If
            Next

            CanCheckEach = True
        End If
    End Sub


    ''' <summary>
    ''' Shared Checked/Unchecked handler for the item boxes: it counts the checked items and sets
    ''' the group's "all" box to checked, unchecked or indeterminate (Nothing).
    ''' </summary>
    Private Sub CheckBoxEach_CheckedChange(sender As Object, e As RoutedEventArgs)
        If CanCheckEach Then
            CanCheckAll = False
            Dim intCount As Integer = 0
            Dim CheckBoxEach As CheckBox = TryCast(sender, CheckBox)
            Dim parent As Panel = TryCast(CheckBoxEach.Parent, Panel)
            ' intTotal includes the "all" box itself, so the count of item boxes is intTotal - 1.
            Dim intTotal As Integer = parent.Children.Count

            For Each b As CheckBox In parent.Children
                If b.Tag = "Each" And b.IsChecked Then
                    intCount += 1
                End If
            Next

            ' The "all" box is assumed to be the last child of the panel, so the layout must keep
            ' it in that place.
            Dim CheckBoxAll As CheckBox = TryCast(parent.Children(parent.Children.Count - 1), CheckBox)
            ' Example: 4 items plus the "all" box gives intTotal 5; 4 checked gives True, 0 gives
            ' False, and 2 gives the indeterminate state.
            Select Case intCount
                Case 0
                    CheckBoxAll.IsChecked = False
                Case intTotal - 1
                    CheckBoxAll.IsChecked = True
                Case Else
                    CheckBoxAll.IsChecked = Nothing
            End Select

            CanCheckAll = True
        End If
    End Sub
#End Region


#Region "按钮单击事件"
    '取消
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    '确定
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ButtonOK.Click
        Dim TweenShapes As New Collection
        ' Groups every shape change below into one undo step in PowerPoint.
        Wnd.Application.StartNewUndoEntry()
        With oShps
            Dim Sld As Slide = CType(.Parent, Slide) '序列所在页
            ' Only a two-shape selection is processed; otherwise the completion message is still
            ' shown but nothing changes.
            If .Count = 2 Then '选择了两个对象时
                ' intTween is the number of intermediate shapes, so start and end are split into
                ' intTween + 1 equal intervals.
                Dim intTween As Integer = CInt(txtTweenNum.Value)
                Dim seBegin, seAvg, seEnd As Tween
                Dim shBegin, sh As Shape, eff As Effect

                Dim sngDur As Single = CDbl(txtEffectDur.Value)

                oSh1 = .Item(1)
                oSh2 = .Item(2)

                ' Sends the start shape back one level at a time until it is below the end shape.
                Do While oSh1.ZOrderPosition > oSh2.ZOrderPosition
                    oSh1.ZOrder(MsoZOrderCmd.msoSendBackward) '将起点对象图层下移直到在终点对象下方
                Loop

                ' Both snapshots are taken before any duplication, so they reflect the original
                ' shapes only.
                seBegin = GetTween(oSh1)
                seEnd = GetTween(oSh2)
                ' Example: intTween 3 and Left going from 100 to 300 gives a step of 200 / 4 = 50,
                ' so the duplicates sit at 150, 200 and 250, and oSh2 stays at 300.
                seAvg = GetAverage(seBegin, seEnd, intTween + 1)

                ' From here on, any property a shape does not support, such as font settings on a
                ' shape without text, fails silently, so the remaining properties are still
                ' applied.
                On Error Resume Next
                ' A template copy of the start shape with its animations removed, so the
                ' duplicates do not inherit oSh1's effects; it is deleted at the end.
                shBegin = oSh1.Duplicate.Item(1)
                Animations.DeleteAnimationByShape(shBegin) '删除所有动画效果

                For i As Integer = 1 To intTween
                    ' Each duplicate starts with the template's values, and only the checked
                    ' properties are overwritten.
                    sh = shBegin.Duplicate.Item(1)
                    TweenShapes.Add(sh)
                    With sh
                        '手动输入的有关设置起效
                        If chkShapeHeight.IsChecked Then .Height = seBegin.baseHeight + i * seAvg.baseHeight
                        ' Step i = 1..intTween gives start + i × step, so neither endpoint is
                        ' duplicated.
                        If chkShapeWidth.IsChecked Then .Width = seBegin.baseWidth + i * seAvg.baseWidth
                        If chkShapeLeft.IsChecked Then .Left = seBegin.baseLeft + i * seAvg.baseLeft
                        If chkShapeTop.IsChecked Then .Top = seBegin.baseTop + i * seAvg.baseTop
                        If chkShapeRotation.IsChecked Then .Rotation = seBegin.baseRotation + i * seAvg.baseRotation
                        With .Fill
                            ' RGBTween interpolates each colour channel separately, with the same
                            ' start + i × step rule.
                            If chkFillColor.IsChecked Then .ForeColor.RGB = RGBTween(seBegin.fillColor, seAvg.fillColor, i)
                            If chkFillTransparency.IsChecked Then .Transparency = seBegin.fillTransparency + i * seAvg.fillTransparency
                        End With

                        With .TextFrame.TextRange.Font
                            If chkTextColor.IsChecked Then .Color.RGB = RGBTween(seBegin.fontColor, seAvg.fontColor, i)
                            If chkTextSize.IsChecked Then .Size = seBegin.fontSize + i * seAvg.fontSize
                        End With

                        With .Glow
                            If ChkGlowColor.IsChecked Then .Color.RGB = RGBTween(seBegin.glowColor, seAvg.glowColor, i)
                            If ChkGlowRadius.IsChecked Then .Radius = seBegin.glowRadius + i * seAvg.glowRadius
                            If ChkGlowTransparency.IsChecked Then .Transparency = seBegin.glowTransparency + i * seAvg.glowTransparency
                        End With

                        With .Line
                            If chkLineColor.IsChecked Then .ForeColor.RGB = RGBTween(seBegin.lineColor, seAvg.lineColor, i)
                            If chkLineTransparency.IsChecked Then .Transparency = seBegin.lineTransparency + i * seAvg.lineTransparency
                            If chkLineWeight.IsChecked Then .Weight = seBegin.lineWeight + i * seAvg.lineWeight
                        End With

                        With .Reflection
                            If chkReflectionBlur.IsChecked Then .Blur = seBegin.reflectionBlur + i * seAvg.reflectionBlur
                            If chkReflectionOffset.IsChecked Then .Offset = seBegin.reflectionOffset + i * seAvg.reflectionOffset
                            If chkReflectionSize.IsChecked Then .Size = seBegin.reflectionSize + i * seAvg.reflectionSize
                            If chkReflectionTransparency.IsChecked Then .Transparency = seBegin.reflectionTransparency + i * seAvg.reflectionTransparency
                        End With

                        With .Shadow
                            If chkShadowBlur.IsChecked Then .Blur = seBegin.shadowBlur + i * seAvg.shadowBlur
                            If chkShadowColor.IsChecked Then .ForeColor.RGB = RGBTween(seBegin.shadowColor, seAvg.shadowColor, i)
                            If chkShadowOffset.IsChecked Then
                                .OffsetX = seBegin.shadowOffsetX + i * seAvg.shadowOffsetX
                                .OffsetY = seBegin.shadowOffsetY + i * seAvg.shadowOffsetY
                            End If
                            If chkShadowSize.IsChecked Then .Size = seBegin.shadowSize + i * seAvg.shadowSize
                            If chkShadowTransparency.IsChecked Then .Transparency = seBegin.shadowTransparency + i * seAvg.shadowTransparency
                        End With

                        With .SoftEdge
                            If chkSoftEdgeRadius.IsChecked Then .Radius = seBegin.softedgeRadius + i * seAvg.softedgeRadius
                        End With

                        '3D效果
                        With .ThreeD

                            If chk3DBottom.IsChecked Then
                                .BevelBottomDepth = seBegin.tdBevelBottomDepth + i * seAvg.tdBevelBottomDepth
                                .BevelBottomInset = seBegin.tdBevelBottomInset + i * seAvg.tdBevelBottomInset
                            End If

                            If chk3DTop.IsChecked Then
                                .BevelTopDepth = seBegin.tdBevelTopDepth + i * seAvg.tdBevelTopDepth
                                .BevelTopInset = seBegin.tdBevelTopInset + i * seAvg.tdBevelTopInset
                            End If

                            If chk3DContour.IsChecked Then
                                .ContourColor.RGB = RGBTween(seBegin.tdContourColor, seAvg.tdContourColor, i)
                                .ContourWidth = seBegin.tdContourWidth + i * seAvg.tdContourWidth
                            End If

                            If chk3DDepth.IsChecked Then .Depth = seBegin.tdDepth + i * seAvg.tdDepth
                            ' Extrusion colour is interpolated without any checkbox whenever the
                            ' duplicate's extrusion colour is not automatic.
                            If .ExtrusionColorType <> MsoExtrusionColorType.msoExtrusionColorAutomatic Then
                                .ExtrusionColor.RGB = RGBTween(seBegin.tdExtrusionColor, seAvg.tdExtrusionColor, i)
                            End If

                            If chk3DLightAngle.IsChecked Then
                                .FieldOfView = seBegin.tdFieldOfView + i * seAvg.tdFieldOfView
                                .LightAngle = seBegin.tdLightAngle + i * seAvg.tdLightAngle
                            End If

                            If chk3DRotationX.IsChecked Then .RotationX = seBegin.tdRotationX + i * seAvg.tdRotationX
                            If chk3DRotationY.IsChecked Then .RotationY = seBegin.tdRotationY + i * seAvg.tdRotationY
                            If chk3DRotationZ.IsChecked Then .RotationZ = seBegin.tdRotationZ + i * seAvg.tdRotationZ
                            If chk3DZ.IsChecked Then .Z = seBegin.tdZ + i * seAvg.tdZ
                        End With

                        With .Adjustments
                            If chkShapeAdjustments.IsChecked Then
                                ' Shape adjustments are 1-based and the stored arrays are 0-based,
                                ' hence intAdj - 1; the count comes from the duplicate, which
                                ' matches oSh1.
                                For intAdj As Integer = 1 To .Count
                                    .Item(intAdj) = seBegin.adjustments(intAdj - 1) + i * seAvg.adjustments(intAdj - 1)
                                Next
                            End If
                        End With
                    End With
                Next

                '进入的动画效果
                If chkAddEffect.IsChecked Then
                    ' The start shape gets an Appear effect marked as an exit, so it disappears
                    ' after a delay of one duration.
                    eff = AddFlashOnce(oSh1, MsoAnimEffect.msoAnimEffectAppear, sngDur, sngDur)
                    eff.Exit = MsoTriState.msoTrue
                    ' Each intermediate shape flashes once at delay i × sngDur, so they play in
                    ' order; with sngDur 0.01, the third one starts at 0.03.
                    For i As Integer = 1 To TweenShapes.Count
                        sh = TweenShapes.Item(i)
                        AddFlashOnce(sh, MsoAnimEffect.msoAnimEffectFlashOnce, i * sngDur, sngDur)
                    Next
                    ' The end shape appears last, at (intTween + 1) × sngDur, and its first
                    ' behaviour is then given zero delay and the same duration.
                    With AddFlashOnce(oSh2, MsoAnimEffect.msoAnimEffectAppear, (intTween + 1) * sngDur, sngDur).Behaviors.Item(1).Timing
                        .TriggerDelayTime = 0
                        .Duration = sngDur
                    End With
                End If

                ' Raises the end shape above the last duplicate so it sits on top of all the
                ' intermediates.
                Do While oSh2.ZOrderPosition < TweenShapes.Item(TweenShapes.Count).ZOrderPosition
                    oSh2.ZOrder(MsoZOrderCmd.msoBringForward) '将终止对象图层上移至过渡对象上方
                Loop

                ' Removes the template and restores the original two-shape selection.
                shBegin.Delete()
                oShps.Select(MsoTriState.msoTrue)
            End If
        End With
        ShowMessagePanel(My.Resources.MetroWindowAnimationTweenDone)
    End Sub
#End Region

    '获取所选择对象
    Private Sub Initialize2Shps()
        Dim mySetting As New MetroDialogSettings With
            {.AffirmativeButtonText = My.Resources.TextAffirmative,
            .ColorScheme = MetroDialogColorScheme.Theme}
        ' Any failure to reach PowerPoint or a shape selection is swallowed here and leaves oShps
        ' as Nothing, which the next block reports.
        Try
            ' Cleared first, so a failed read cannot leave shapes from an earlier activation in
            ' use.
            oShps = Nothing
            oSh1 = Nothing
            oSh2 = Nothing

            Wnd = NetOffice.PowerPointApi.Application.GetActiveInstance().ActiveWindow
            oSel = Wnd.Selection
            oShps = oSel.ShapeRange

        Catch ex As Exception
        End Try

        Try
            If oShps Is Nothing Then
                Throw New Exception(My.Resources.ErrorNoOneSelectedShape)
            ElseIf oShps.Count <> 2 Then
                Throw New Exception(My.Resources.ErrorNoTwoSelectedShapes)
            End If

            oSh1 = oShps.Item(1)
            oSh2 = oShps.Item(2)

            InitializeBol(oSh1, oSh2)
            ButtonOK.IsEnabled = True
            HideMessagePanel()
        Catch ex As Exception
            ButtonOK.IsEnabled = False
            ShowMessagePanel(ex.Message)
        End Try
        ' The message panel is shown exactly when the OK button is disabled.
        ErrorPanel.Visibility = IIf(ButtonOK.IsEnabled, Visibility.Collapsed, Visibility.Visible)
    End Sub


    '窗口上端的提示面板
    Private Sub ShowMessagePanel(msg As String)
        ErrorPanel.SetMessage(msg)
    End Sub
    Private Sub HideMessagePanel()
        ErrorPanel.CloseMessage()
    End Sub


#Region "初始化"
    Private Sub InitializeBol(ByVal oSh1 As Shape, ByVal oSh2 As Shape)
        ' With Resume Next, a property read that fails skips its assignment, so that flag keeps
        ' its previous value.
        On Error Resume Next
        ' Fill is interpolated only when both fills are visible and solid.
        bolFill = oSh1.Fill.Visible And oSh2.Fill.Visible And
            (oSh1.Fill.Type = MsoFillType.msoFillSolid And oSh2.Fill.Type = MsoFillType.msoFillSolid)
        bolLine = oSh1.Line.Visible And oSh2.Line.Visible
        bolText = oSh1.HasTextFrame And oSh2.HasTextFrame And
            oSh1.TextFrame.TextRange.Text <> "" And oSh2.TextFrame.TextRange.Text <> ""
        bolShadow = oSh1.Shadow.Visible And oSh2.Shadow.Visible
        bolGlow = oSh1.Glow.Radius > 0 And oSh2.Glow.Radius > 0

        bolReflection = (oSh1.Reflection.Type <> MsoReflectionType.msoReflectionTypeNone) And
            (oSh2.Reflection.Type <> MsoReflectionType.msoReflectionTypeNone)
        bolSoftEdge = (oSh1.SoftEdge.Type <> MsoSoftEdgeType.msoSoftEdgeTypeNone) And
            (oSh2.SoftEdge.Type <> MsoSoftEdgeType.msoSoftEdgeTypeNone)
        ' Unlike the other groups, the 3D groups are enabled when either shape has visible 3D
        ' formatting.
        bol3D = oSh1.ThreeD.Visible Or oSh2.ThreeD.Visible
        bol3DRotation = oSh1.ThreeD.Visible Or oSh2.ThreeD.Visible
        ' Adjustment arrays are matched position by position, so they are comparable only when
        ' both shapes have the same AutoShapeType.
        bolAdjustments = oSh1.AutoShapeType = oSh2.AutoShapeType
        InitializeCls()
    End Sub

    Private Sub InitializeCls()
        InitializeGroups(grp3D, chkAll3D, bol3D)
        InitializeGroups(grp3DRotation, chkAll3DRotation, bol3DRotation)
        InitializeGroups(grpAdjustments, chkAllAdjustments, bolAdjustments)
        InitializeGroups(grpFill, chkAllFill, bolFill)
        InitializeGroups(grpGlow, chkAllGlow, bolGlow)
        InitializeGroups(grpLine, chkAllLine, bolLine)
        InitializeGroups(grpReflection, chkAllReflection, bolReflection)
        InitializeGroups(grpShadow, chkAllShadow, bolShadow)
        InitializeGroups(grpSoftEdge, chkAllSoftEdge, bolSoftEdge)
        InitializeGroups(grpText, chkAllText, bolText)
    End Sub

    ''' <summary>
    ''' Setting chk.IsChecked raises the CheckBoxAll handlers, which check or clear every item in
    ''' the group.
    ''' </summary>
    Private Sub InitializeGroups(grp As GroupBox, chk As CheckBox, bol As Boolean)
        grp.IsEnabled = bol
        chk.IsChecked = bol
    End Sub

    Private Sub InitializeSettings()
        ' Defaults when nothing is saved: add the effect, duration 0.01, and 10 intermediate
        ' shapes.
        chkAddEffect.IsChecked = CBool(GetSetting("Fenvolix Tools", app_Sec, "chkAddEffect", True))
        txtEffectDur.Value = CDbl(GetSetting("Fenvolix Tools", app_Sec, "txtEffectDur", 0.01))
        txtTweenNum.Value = CDbl(GetSetting("Fenvolix Tools", app_Sec, "txtTweenNum", 10))
    End Sub
#End Region


    '添加动画
    Public Function AddFlashOnce(sh As Shape, EffectType As MsoAnimEffect, Tri As Single,
                                 Dur As Single) As Effect
        ' The effect goes on the slide's main sequence with the previous effect, so all effects
        ' start from one trigger and are spaced only by TriggerDelayTime.
        With sh.Parent.TimeLine.MainSequence
            Dim eff As Effect = .AddEffect(sh, EffectType, Nothing, MsoAnimTriggerType.msoAnimTriggerWithPrevious)
            eff.Timing.TriggerDelayTime = Tri
            eff.Timing.Duration = Dur
            Return eff
        End With
    End Function


    '返回对象的格式信息
    Function GetTween(ByVal sh As Shape) As Tween

        ' Resume Next lets a property that a shape lacks leave its field at the default, so
        ' GetTween always returns a result.
        On Error Resume Next
        ' The shape is kept so GetAverage can read the start shape's AutoShapeType.
        GetTween.Shape = sh
        With sh
            GetTween.baseHeight = .Height
            GetTween.baseLeft = .Left
            GetTween.baseRotation = .Rotation
            GetTween.baseTop = .Top
            GetTween.baseWidth = .Width

            With .Fill
                GetTween.fillColor = ConvertLongToRGB(.ForeColor.RGB)
                GetTween.fillTransparency = .Transparency
            End With

            With .TextFrame.TextRange.Font
                GetTween.fontColor = ConvertLongToRGB(.Color.RGB)
                GetTween.fontSize = .Size
            End With

            With .Glow
                GetTween.glowColor = ConvertLongToRGB(.Color.RGB)
                GetTween.glowRadius = .Radius
                GetTween.glowTransparency = .Transparency
            End With

            With .Line
                GetTween.lineColor = ConvertLongToRGB(.ForeColor.RGB)
                GetTween.lineTransparency = .Transparency
                GetTween.lineWeight = .Weight
            End With

            With .Reflection
                GetTween.reflectionBlur = .Blur
                GetTween.reflectionOffset = .Offset
                GetTween.reflectionSize = .Size
                GetTween.reflectionTransparency = .Transparency
            End With

            With .Shadow
                GetTween.shadowBlur = .Blur
                GetTween.shadowColor = ConvertLongToRGB(.ForeColor.RGB)
                GetTween.shadowOffsetX = .OffsetX
                GetTween.shadowOffsetY = .OffsetY
                GetTween.shadowSize = .Size
                GetTween.shadowTransparency = .Transparency
            End With

            With .SoftEdge
                GetTween.softedgeRadius = .Radius
            End With

            With .ThreeD
                GetTween.tdBevelBottomDepth = .BevelBottomDepth
                GetTween.tdBevelBottomInset = .BevelBottomInset
                GetTween.tdBevelTopDepth = .BevelTopDepth
                GetTween.tdBevelTopInset = .BevelTopInset
                GetTween.tdContourColor = ConvertLongToRGB(.ContourColor.RGB)
                GetTween.tdContourWidth = .ContourWidth
                GetTween.tdDepth = .Depth
                GetTween.tdExtrusionColor = ConvertLongToRGB(.ExtrusionColor.RGB)
                GetTween.tdFieldOfView = .FieldOfView
                GetTween.tdLightAngle = .LightAngle
                GetTween.tdRotationX = .RotationX
                GetTween.tdRotationY = .RotationY
                GetTween.tdRotationZ = .RotationZ
                GetTween.tdZ = .Z
            End With

            With .Adjustments
                ' One Single for each adjustment; a shape with no adjustments gives an empty
                ' array.
                Dim sngAdjustments(.Count - 1) As Single
                For intAdj As Integer = 1 To .Count
                    sngAdjustments(intAdj - 1) = .Item(intAdj)
                Next
                GetTween.adjustments = sngAdjustments
            End With

        End With
    End Function

    '获取前后两个对象的平均值
    Function GetAverage(ByVal A As Tween, ByVal B As Tween, ByVal N As Integer) As Tween

        On Error Resume Next
        ' Each numeric field becomes a per-step increment (B − A) / N, and colours go through
        ' RGBAverage.
        GetAverage = New Tween

        With GetAverage
            .baseHeight = (B.baseHeight - A.baseHeight) / N
            .baseLeft = (B.baseLeft - A.baseLeft) / N
            .baseRotation = (B.baseRotation - A.baseRotation) / N
            .baseTop = (B.baseTop - A.baseTop) / N
            .baseWidth = (B.baseWidth - A.baseWidth) / N
            .fillColor = RGBAverage(B.fillColor, A.fillColor, N)
            .fillTransparency = (B.fillTransparency - A.fillTransparency) / N
            .fontColor = RGBAverage(B.fontColor, A.fontColor, N)
            .fontSize = (B.fontSize - A.fontSize) / N
            .glowColor = RGBAverage(B.glowColor, A.glowColor, N)
            .glowRadius = (B.glowRadius - A.glowRadius) / N
            .glowTransparency = (B.glowTransparency - A.glowTransparency) / N
            .lineColor = RGBAverage(B.lineColor, A.lineColor, N)
            .lineTransparency = (B.lineTransparency - A.lineTransparency) / N
            .lineWeight = (B.lineWeight - A.lineWeight) / N
            .reflectionBlur = (B.reflectionBlur - A.reflectionBlur) / N
            .reflectionOffset = (B.reflectionOffset - A.reflectionOffset) / N
            .reflectionSize = (B.reflectionSize - A.reflectionSize) / N
            .reflectionTransparency = (B.reflectionTransparency - A.reflectionTransparency) / N
            .shadowBlur = (B.shadowBlur - A.shadowBlur) / N
            .shadowColor = RGBAverage(B.shadowColor, A.shadowColor, N)
            .shadowOffsetX = (B.shadowOffsetX - A.shadowOffsetX) / N
            .shadowOffsetY = (B.shadowOffsetY - A.shadowOffsetY) / N
            .shadowSize = (B.shadowSize - A.shadowSize) / N
            .shadowTransparency = (B.shadowTransparency - A.shadowTransparency) / N
            .softedgeRadius = (B.softedgeRadius - A.softedgeRadius) / N
            .tdBevelBottomDepth = (B.tdBevelBottomDepth - A.tdBevelBottomDepth) / N
            .tdBevelBottomInset = (B.tdBevelBottomInset - A.tdBevelBottomInset) / N
            .tdBevelTopDepth = (B.tdBevelTopDepth - A.tdBevelTopDepth) / N
            .tdBevelTopInset = (B.tdBevelTopInset - A.tdBevelTopInset) / N
            .tdContourColor = RGBAverage(B.tdContourColor, A.tdContourColor, N)
            .tdContourWidth = (B.tdContourWidth - A.tdContourWidth) / N
            .tdDepth = (B.tdDepth - A.tdDepth) / N
            .tdExtrusionColor = RGBAverage(B.tdExtrusionColor, A.tdExtrusionColor, N)
            .tdFieldOfView = (B.tdFieldOfView - A.tdFieldOfView) / N
            .tdLightAngle = (B.tdLightAngle - A.tdLightAngle) / N
            .tdRotationX = (B.tdRotationX - A.tdRotationX) / N
            .tdRotationY = (B.tdRotationY - A.tdRotationY) / N
            .tdRotationZ = (B.tdRotationZ - A.tdRotationZ) / N
            .tdZ = (B.tdZ - A.tdZ) / N

            '两个对象为同一自选图形类型时计算调整项平均值
            If bolAdjustments Then
                ' For these shapes the adjustments compared are angles; the end angle is raised
                ' above the start angle so the interpolation moves forward. Example: start 350 and
                ' end 10 gives an end of 370, so the step is positive.
                Select Case A.Shape.AutoShapeType '利用形状一自选图形类型作为判断依据
                    Case MsoAutoShapeType.msoShapeCircularArrow                          '环形箭头
                        ' Circular arrows compare adjustment 4 against 2 (indices 3 and 1); the
                        ' arc family compares 2 against 1.
                        LetAdj2OverAdj1(A.adjustments(3), A.adjustments(1))
                        LetAdj2OverAdj1(B.adjustments(3), B.adjustments(1))
                    Case MsoAutoShapeType.msoShapeArc, MsoAutoShapeType.msoShapeBlockArc,    '弧形、空心弧、饼形、弦形
                         MsoAutoShapeType.msoShapePie, MsoAutoShapeType.msoShapeChord
                        LetAdj2OverAdj1(A.adjustments(1), A.adjustments(0))
                        LetAdj2OverAdj1(B.adjustments(1), B.adjustments(0))
                End Select

                ' Uses the start shape's adjustment count; the end shape has the same count
                ' because bolAdjustments requires a matching AutoShapeType.
                Dim sngAdjustments(A.adjustments.Count - 1) As Single
                For intAdj As Integer = 1 To A.adjustments.Count
                    sngAdjustments(intAdj - 1) = (B.adjustments(intAdj - 1) - A.adjustments(intAdj - 1)) / N
                Next

                .adjustments = sngAdjustments

            End If
        End With
    End Function

    ''' <summary>
    ''' Adds full turns until adj2 is strictly greater than adj1; equal angles gain 360, which makes
    ''' a full turn.
    ''' </summary>
    Private Sub LetAdj2OverAdj1(ByRef adj2 As Single, ByRef adj1 As Single)
        Do While adj2 <= adj1
            adj2 += 360
        Loop
    End Sub

    '颜色根据指定RGB值过渡
    Public Function RGBTween(ByVal RGBStart As RGB, ByVal RGBStep As RGB, ByVal i As Integer) As Long

        ' Example: start R 200 and a step of −10 give R 170 at i = 3.
        Dim MyRGB As New RGB(RGBStart.R + RGBStep.R * i,
                             RGBStart.G + RGBStep.G * i,
                             RGBStart.B + RGBStep.B * i)
        ' Writes the channel values to the debug output only.
        Debug.Print(MyRGB.R & vbTab & MyRGB.G & vbTab & MyRGB.B)
        Return MyRGB.ToLong()
    End Function

    Public Function ConvertLongToRGB(ByVal Value As Long) As RGB
        ' Wrapper used by GetTween to turn PowerPoint's Long colour into separate channels.
        Return RGB.FromLong(Value)
    End Function

    Private Function ConvertRGBToLong(ByVal MyRGB As RGB) As Long
        ' Rebuilds the colour from its channels before converting it back to a Long.
        Dim obj As New RGB(MyRGB.R, MyRGB.G, MyRGB.B)
        Return obj.ToLong()
    End Function

    ''' <summary>
    ''' Takes the end colour first and Num as the number of intervals, giving the per-channel step;
    ''' for example, R going from 0 to 100 over 4 intervals gives 25.
    ''' </summary>
    Private Function RGBAverage(ByVal RGBEnd As RGB, ByVal RGBStart As RGB, ByVal Num As Single) As RGB
        Return New RGB((RGBEnd.R - RGBStart.R) / Num,
                       (RGBEnd.G - RGBStart.G) / Num,
                       (RGBEnd.B - RGBStart.B) / Num)
    End Function

End Class
