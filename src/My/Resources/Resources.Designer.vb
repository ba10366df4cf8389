Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Public Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Fenvolix.Tools.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  カラースキーマの XML テンプレートを検索します。
        '''</summary>
        Public ReadOnly Property ColorSchemeXml() As String
            Get
                Return ResourceManager.GetString("ColorSchemeXml", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  MetroWindowColorLabOffline に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Public ReadOnly Property MetroWindowColorLabOffline() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabOffline", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ButtonAbout() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonAbout", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonAddDeleteWatemark() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonAddDeleteWatemark", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonAdjustmentEditor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonAdjustmentEditor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonAlignTool() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonAlignTool", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonCircleCopy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonCircleCopy", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonColorLab() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonColorLab", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonColorPicker() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonColorPicker", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonCountDown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonCountDown", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonDeleteAllAnimations() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonDeleteAllAnimations", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonDeleteCurrentAnimations() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonDeleteCurrentAnimations", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonDeleteLayouts() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonDeleteLayouts", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonDeleteSelectedAnimations() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonDeleteSelectedAnimations", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonExportImages() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonExportImages", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonExportVideo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonExportVideo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonFeedBack() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonFeedBack", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonFontSame() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonFontSame", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonJoinImages() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonJoinImages", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonLanguageChineseSimp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonLanguageChineseSimp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonLanguageChineseTrad() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonLanguageChineseTrad", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonLanguageEnglish() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonLanguageEnglish", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonLineEffect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonLineEffect", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonLineSpace() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonLineSpace", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonMore() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonMore", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonOriCopyPaste() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonOriCopyPaste", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonPictureCrop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonPictureCrop", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonRectCopy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonRectCopy", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonRestore() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonRestore", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonSaveAsImagePPT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonSaveAsImagePPT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonSettings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonSettings", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonSettingsInfo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonSettingsInfo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonShapeLock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonShapeLock", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonShare() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonShare", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonSwitchEditionBasic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonSwitchEditionBasic", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonSwitchEditionPro() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonSwitchEditionPro", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonTimeScale() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonTimeScale", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonTutorials() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonTutorials", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonTween() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonTween", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonUpdate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonUpdate", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonUpdateInfo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonUpdateInfo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ButtonZoomIt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonZoomIt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ErrorFileNameValidationEmpty() As String
            Get
                Return ResourceManager.GetString("ErrorFileNameValidationEmpty", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ErrorFileNameValidationInvalidChars() As String
            Get
                Return ResourceManager.GetString("ErrorFileNameValidationInvalidChars", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ErrorFilePathValidationInvalid() As String
            Get
                Return ResourceManager.GetString("ErrorFilePathValidationInvalid", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ErrorNoOneSelectedShape() As String
            Get
                Return ResourceManager.GetString("ErrorNoOneSelectedShape", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ErrorNoSelectedSlides() As String
            Get
                Return ResourceManager.GetString("ErrorNoSelectedSlides", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ErrorNoSlidesOrReadOnly() As String
            Get
                Return ResourceManager.GetString("ErrorNoSlidesOrReadOnly", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ErrorNoSomeSelectedShapes() As String
            Get
                Return ResourceManager.GetString("ErrorNoSomeSelectedShapes", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ErrorNoTwoSelectedShapes() As String
            Get
                Return ResourceManager.GetString("ErrorNoTwoSelectedShapes", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property GroupDesign() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupDesign", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property GroupHelp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupHelp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property GroupStandard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupStandard", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property LabelPng() As String
            Get
                Return ResourceManager.GetString("LabelPng", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property LicenseMahAppsMetro() As String
            Get
                Return ResourceManager.GetString("LicenseMahAppsMetro", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property LicenseNetDimensionWeibo() As String
            Get
                Return ResourceManager.GetString("LicenseNetDimensionWeibo", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property LicenseNetOffice() As String
            Get
                Return ResourceManager.GetString("LicenseNetOffice", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property LicenseFenvolixTools() As String
            Get
                Return ResourceManager.GetString("LicenseFenvolixTools", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property LicenseZoomIt() As String
            Get
                Return ResourceManager.GetString("LicenseZoomIt", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutDownloadUpdate() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutDownloadUpdate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutLicenses() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutLicenses", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutPersonalEdition() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutPersonalEdition", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutUpdateCheckingUpdate() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutUpdateCheckingUpdate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutUpdateCheckMD5() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutUpdateCheckMD5", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutUpdateCurrentVersion() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutUpdateCurrentVersion", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutUpdateIsLastest() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutUpdateIsLastest", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutUpdateIsNotLatest() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutUpdateIsNotLatest", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutUpdateMD5NotSame() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutUpdateMD5NotSame", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutUpdateNextVersion() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutUpdateNextVersion", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutUpdateRecheckUpdate() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutUpdateRecheckUpdate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutUpdateReDownload() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutUpdateReDownload", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutUpdateReleaseNotes() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutUpdateReleaseNotes", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutUpdateStartUpdate() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutUpdateStartUpdate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAboutUpdateStartUpdateInfo() As String
            Get
                Return ResourceManager.GetString("MetroWindowAboutUpdateStartUpdateInfo", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAddDeleteWatermarkAdd() As String
            Get
                Return ResourceManager.GetString("MetroWindowAddDeleteWatermarkAdd", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAddDeleteWatermarkAddProcess() As String
            Get
                Return ResourceManager.GetString("MetroWindowAddDeleteWatermarkAddProcess", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAddDeleteWatermarkDelete() As String
            Get
                Return ResourceManager.GetString("MetroWindowAddDeleteWatermarkDelete", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAddDeleteWatermarkDeleteCount() As String
            Get
                Return ResourceManager.GetString("MetroWindowAddDeleteWatermarkDeleteCount", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAddDeleteWatermarkDeleteProcess() As String
            Get
                Return ResourceManager.GetString("MetroWindowAddDeleteWatermarkDeleteProcess", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAddDeleteWatermarkUsedSelectedShape() As String
            Get
                Return ResourceManager.GetString("MetroWindowAddDeleteWatermarkUsedSelectedShape", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAdjustmentEditorEditingTooltip() As String
            Get
                Return ResourceManager.GetString("MetroWindowAdjustmentEditorEditingTooltip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAdjustmentEditorShape() As String
            Get
                Return ResourceManager.GetString("MetroWindowAdjustmentEditorShape", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAdjustmentEditorValue() As String
            Get
                Return ResourceManager.GetString("MetroWindowAdjustmentEditorValue", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolBottom() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolBottom", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolCenter() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolCenter", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolHeight() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolHeight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolHelpText() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolHelpText", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolHelpTooltip() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolHelpTooltip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolHorizontal() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolHorizontal", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolLeft() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolLeft", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolMiddle() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolMiddle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolMoveBottom() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolMoveBottom", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolMoveTop() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolMoveTop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolQuickSelectTooltip() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolQuickSelectTooltip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolRight() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolShapeCombine() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolShapeCombine", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolShapeFragment() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolShapeFragment", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolShapeIntersect() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolShapeIntersect", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolShapes() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolShapes", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolShapeSubtract() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolShapeSubtract", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolShapeUnion() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolShapeUnion", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolSize() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolSize", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolSlide() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolSlide", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolTop() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolTop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolVertical() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolVertical", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAlignmentToolWidth() As String
            Get
                Return ResourceManager.GetString("MetroWindowAlignmentToolWidth", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTween3D() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTween3D", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTween3DBottom() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTween3DBottom", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTween3DContour() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTween3DContour", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTween3DDepth() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTween3DDepth", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTween3DLightAngle() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTween3DLightAngle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTween3DRotation() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTween3DRotation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTween3DRotationX() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTween3DRotationX", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTween3DRotationY() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTween3DRotationY", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTween3DRotationZ() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTween3DRotationZ", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTween3DTop() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTween3DTop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTween3DZ() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTween3DZ", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenAddAnimations() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenAddAnimations", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenAdjustments() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenAdjustments", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenBase() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenBase", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenBlur() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenBlur", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenColor() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenDistance() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenDistance", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenDone() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenDone", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenFill() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenFill", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenGlow() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenGlow", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenLine() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenLine", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenLineWeight() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenLineWeight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenOffset() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenOffset", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenReflection() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenReflection", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenSelectAll() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenSelectAll", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenShadow() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenShadow", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenShapeAdjustments() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenShapeAdjustments", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenShapeHeight() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenShapeHeight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenShapeLeft() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenShapeLeft", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenShapeRotation() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenShapeRotation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenShapeTop() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenShapeTop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenShapeWidth() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenShapeWidth", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenSize() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenSize", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenSoftEdge() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenSoftEdge", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenText() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenText", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenTextSize() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenTextSize", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenTransparency() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenTransparency", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowAnimationTweenTweensCount() As String
            Get
                Return ResourceManager.GetString("MetroWindowAnimationTweenTweensCount", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabApplyDone() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabApplyDone", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabApplytoPresentation() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabApplytoPresentation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabApplytoSlides() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabApplytoSlides", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabAutoColors() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabAutoColors", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabDelete() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabDelete", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabDeleteOrNot() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabDeleteOrNot", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabEdit() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabEdit", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabEditColorTheme() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabEditColorTheme", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabFilter() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabFilter", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabFromCurrentSlide() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabFromCurrentSlide", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabFromCurrentTheme() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabFromCurrentTheme", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabNew() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabNew", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabOnline() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabOnline", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabPick() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabPick", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabPreviewFollowedHyperlink() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabPreviewFollowedHyperlink", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabPreviewHyperlink() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabPreviewHyperlink", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabPreviewName() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabPreviewName", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabPreviewText() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabPreviewText", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabProcessUpdate() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabProcessUpdate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabRefresh() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabRefresh", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabSortByColor() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabSortByColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorLabStop() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorLabStop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorPickerClipboard() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorPickerClipboard", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorPickerFill() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorPickerFill", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorPickerLine() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorPickerLine", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorPickerPick() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorPickerPick", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorPickerPickTooltip() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorPickerPickTooltip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorPickerStop() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorPickerStop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowColorPickerText() As String
            Get
                Return ResourceManager.GetString("MetroWindowColorPickerText", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyCircleAddAutoRotation() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyCircleAddAutoRotation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyCircleAutoRotate() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyCircleAutoRotate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyCircleClockwise() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyCircleClockwise", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyCircleCount() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyCircleCount", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyCircleCounterClockwise() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyCircleCounterClockwise", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyCircleDirection() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyCircleDirection", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyCircleNoRotate() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyCircleNoRotate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyCircleRadius() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyCircleRadius", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyCircleShapeRotation() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyCircleShapeRotation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyCircleStartAngle() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyCircleStartAngle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyCircleTotalAngle() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyCircleTotalAngle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyCircleZeroDegree() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyCircleZeroDegree", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopyNoShapeError() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopyNoShapeError", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopySquareHorizonAngle() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopySquareHorizonAngle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopySquareHorizonCount() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopySquareHorizonCount", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopySquareHorizonSpace() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopySquareHorizonSpace", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopySquareVerticalAngle() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopySquareVerticalAngle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopySquareVerticalCount() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopySquareVerticalCount", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCopySquareVerticalSpace() As String
            Get
                Return ResourceManager.GetString("MetroWindowCopySquareVerticalSpace", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCountDownExtraShowTime() As String
            Get
                Return ResourceManager.GetString("MetroWindowCountDownExtraShowTime", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCountDownNotExtra() As String
            Get
                Return ResourceManager.GetString("MetroWindowCountDownNotExtra", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCountDownSettingsPlay() As String
            Get
                Return ResourceManager.GetString("MetroWindowCountDownSettingsPlay", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCountDownSettingsSaveOnly() As String
            Get
                Return ResourceManager.GetString("MetroWindowCountDownSettingsSaveOnly", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCountDownSettingsTimeAll() As String
            Get
                Return ResourceManager.GetString("MetroWindowCountDownSettingsTimeAll", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCountDownSettingsTimeWarn() As String
            Get
                Return ResourceManager.GetString("MetroWindowCountDownSettingsTimeWarn", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCountDownSettingsWarn() As String
            Get
                Return ResourceManager.GetString("MetroWindowCountDownSettingsWarn", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCountDownTotalShowTime() As String
            Get
                Return ResourceManager.GetString("MetroWindowCountDownTotalShowTime", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCropPictureCrop() As String
            Get
                Return ResourceManager.GetString("MetroWindowCropPictureCrop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCropPictureDoneDetail() As String
            Get
                Return ResourceManager.GetString("MetroWindowCropPictureDoneDetail", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCropPictureHeight() As String
            Get
                Return ResourceManager.GetString("MetroWindowCropPictureHeight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCropPictureProcess() As String
            Get
                Return ResourceManager.GetString("MetroWindowCropPictureProcess", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowCropPictureWidth() As String
            Get
                Return ResourceManager.GetString("MetroWindowCropPictureWidth", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportImagesExporting() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportImagesExporting", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportImagesFilter() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportImagesFilter", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportImagesNoSlideRange() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportImagesNoSlideRange", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoDefaultSlideDuration() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoDefaultSlideDuration", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoExport() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoExport", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoFilter10() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoFilter10", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoFilter13() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoFilter13", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoFramesPerSecond() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoFramesPerSecond", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoPreset() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoPreset", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoPresetCustom() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoPresetCustom", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoPresetDVD() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoPresetDVD", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoPresetHD() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoPresetHD", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoPresetPortable() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoPresetPortable", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoQuality() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoQuality", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoUseTimingsAndNarrations() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoUseTimingsAndNarrations", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoVertResolution() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoVertResolution", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoVertResolution1() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoVertResolution1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoVertResolution2() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoVertResolution2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoVertResolution3() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoVertResolution3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowExportVideoVertResolution4() As String
            Get
                Return ResourceManager.GetString("MetroWindowExportVideoVertResolution4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesAllSize() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesAllSize", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesErrorMaxSize() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesErrorMaxSize", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesFillWithBlankPage() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesFillWithBlankPage", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesFooter() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesFooter", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesHeader() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesHeader", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesIncludeFooterPage() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesIncludeFooterPage", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesIncludeHeaderPage() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesIncludeHeaderPage", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesProcessExport() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesProcessExport", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesProcessJoin() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesProcessJoin", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesProcessLoad() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesProcessLoad", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesProcessSaving() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesProcessSaving", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesQuality() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesQuality", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesSaveFilter() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesSaveFilter", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesScaleSize() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesScaleSize", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesSettingBackground() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesSettingBackground", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesSettingHorizontalCount() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesSettingHorizontalCount", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesSettingHorizontalSpace() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesSettingHorizontalSpace", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesSettingLRBorder() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesSettingLRBorder", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesSettingMergeCount() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesSettingMergeCount", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesSettingsImageFullWidth() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesSettingsImageFullWidth", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesSettingsImageSingleWidth() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesSettingsImageSingleWidth", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesSettingTBBorder() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesSettingTBBorder", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesSettingVerticalSpace() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesSettingVerticalSpace", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowJoinImagesTooManySlides() As String
            Get
                Return ResourceManager.GetString("MetroWindowJoinImagesTooManySlides", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryAllSlides() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryAllSlides", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryChineseFont() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryChineseFont", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryDoneDetail() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryDoneDetail", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryEnglishFont() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryEnglishFont", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryEnglishFontPreview() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryEnglishFontPreview", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryFontForce() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryFontForce", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryFontUseTheme() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryFontUseTheme", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryLineSpace() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryLineSpace", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryLineSpaceAfter() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryLineSpaceAfter", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryLineSpaceBefore() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryLineSpaceBefore", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibrarySelectedSlides() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibrarySelectedSlides", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryTabApply() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryTabApply", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryTabFont() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryTabFont", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowOnekeyLibraryTabPara() As String
            Get
                Return ResourceManager.GetString("MetroWindowOnekeyLibraryTabPara", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowSettingsCheckUpdate() As String
            Get
                Return ResourceManager.GetString("MetroWindowSettingsCheckUpdate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowSettingsShowWelcome() As String
            Get
                Return ResourceManager.GetString("MetroWindowSettingsShowWelcome", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockApplyWarning() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockApplyWarning", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockAutoRefresh() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockAutoRefresh", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockAutoSelect() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockAutoSelect", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockAutoTooltip() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockAutoTooltip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockError() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockError", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoAdjustHandles() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoAdjustHandles", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoChangeArrowheads() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoChangeArrowheads", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoChangeAspect() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoChangeAspect", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoChangeShapeType() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoChangeShapeType", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoDrilldown() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoDrilldown", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoEditPoints() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoEditPoints", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoGrouping() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoGrouping", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoMove() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoMove", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoResize() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoResize", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoRotation() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoRotation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoSelection() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoSelection", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoTextEdit() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoTextEdit", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockNoUngrouping() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockNoUngrouping", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockRefreshCompleted() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockRefreshCompleted", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShapeLockShapeName() As String
            Get
                Return ResourceManager.GetString("MetroWindowShapeLockShapeName", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShareCopied() As String
            Get
                Return ResourceManager.GetString("MetroWindowShareCopied", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShareCopyContent() As String
            Get
                Return ResourceManager.GetString("MetroWindowShareCopyContent", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShareRandomContent() As String
            Get
                Return ResourceManager.GetString("MetroWindowShareRandomContent", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShareText1() As String
            Get
                Return ResourceManager.GetString("MetroWindowShareText1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShareText2() As String
            Get
                Return ResourceManager.GetString("MetroWindowShareText2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShareText3() As String
            Get
                Return ResourceManager.GetString("MetroWindowShareText3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShareText4() As String
            Get
                Return ResourceManager.GetString("MetroWindowShareText4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShareText5() As String
            Get
                Return ResourceManager.GetString("MetroWindowShareText5", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShareText6() As String
            Get
                Return ResourceManager.GetString("MetroWindowShareText6", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowShareTitle() As String
            Get
                Return ResourceManager.GetString("MetroWindowShareTitle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowTimeScaleCurrentDuration() As String
            Get
                Return ResourceManager.GetString("MetroWindowTimeScaleCurrentDuration", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowTimeScaleEstimatedDuration() As String
            Get
                Return ResourceManager.GetString("MetroWindowTimeScaleEstimatedDuration", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowTimeScaleScaleRatio() As String
            Get
                Return ResourceManager.GetString("MetroWindowTimeScaleScaleRatio", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowTutorialsCategoryAll() As String
            Get
                Return ResourceManager.GetString("MetroWindowTutorialsCategoryAll", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowTutorialsCategoryExpert() As String
            Get
                Return ResourceManager.GetString("MetroWindowTutorialsCategoryExpert", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowTutorialsCategoryFreeFootage() As String
            Get
                Return ResourceManager.GetString("MetroWindowTutorialsCategoryFreeFootage", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowTutorialsCategoryTutorial() As String
            Get
                Return ResourceManager.GetString("MetroWindowTutorialsCategoryTutorial", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowTutorialsCoupon() As String
            Get
                Return ResourceManager.GetString("MetroWindowTutorialsCoupon", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowTutorialsCouponToolTip() As String
            Get
                Return ResourceManager.GetString("MetroWindowTutorialsCouponToolTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowTutorialsFree() As String
            Get
                Return ResourceManager.GetString("MetroWindowTutorialsFree", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowTutorialsUpdating() As String
            Get
                Return ResourceManager.GetString("MetroWindowTutorialsUpdating", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowWelcome() As String
            Get
                Return ResourceManager.GetString("MetroWindowWelcome", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowWelcomeBeta() As String
            Get
                Return ResourceManager.GetString("MetroWindowWelcomeBeta", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowWelcomeShowInformation() As String
            Get
                Return ResourceManager.GetString("MetroWindowWelcomeShowInformation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowWelcomeText00() As String
            Get
                Return ResourceManager.GetString("MetroWindowWelcomeText00", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowWelcomeText01() As String
            Get
                Return ResourceManager.GetString("MetroWindowWelcomeText01", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowWelcomeText02() As String
            Get
                Return ResourceManager.GetString("MetroWindowWelcomeText02", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowWelcomeText03() As String
            Get
                Return ResourceManager.GetString("MetroWindowWelcomeText03", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowWelcomeText04() As String
            Get
                Return ResourceManager.GetString("MetroWindowWelcomeText04", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowZoomItCtrl1() As String
            Get
                Return ResourceManager.GetString("MetroWindowZoomItCtrl1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowZoomItCtrl2() As String
            Get
                Return ResourceManager.GetString("MetroWindowZoomItCtrl2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowZoomItCtrl3() As String
            Get
                Return ResourceManager.GetString("MetroWindowZoomItCtrl3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowZoomItCtrl4() As String
            Get
                Return ResourceManager.GetString("MetroWindowZoomItCtrl4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowZoomItESC() As String
            Get
                Return ResourceManager.GetString("MetroWindowZoomItESC", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MetroWindowZoomItESC4() As String
            Get
                Return ResourceManager.GetString("MetroWindowZoomItESC4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimCommandType_msoAnimCommandTypeCall() As String
            Get
                Return ResourceManager.GetString("MsoAnimCommandType_msoAnimCommandTypeCall", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimCommandType_msoAnimCommandTypeEvent() As String
            Get
                Return ResourceManager.GetString("MsoAnimCommandType_msoAnimCommandTypeEvent", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimCommandType_msoAnimCommandTypeVerb() As String
            Get
                Return ResourceManager.GetString("MsoAnimCommandType_msoAnimCommandTypeVerb", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectAppear() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectAppear", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectArcUp() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectArcUp", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectAscend() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectAscend", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectBlast() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectBlast", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectBlinds() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectBlinds", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectBoldFlash() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectBoldFlash", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectBoldReveal() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectBoldReveal", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectBoomerang() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectBoomerang", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectBounce() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectBounce", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectBox() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectBox", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectBrushOnColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectBrushOnColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectBrushOnUnderline() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectBrushOnUnderline", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectCenterRevolve() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectCenterRevolve", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectChangeFillColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectChangeFillColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectChangeFont() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectChangeFont", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectChangeFontColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectChangeFontColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectChangeFontSize() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectChangeFontSize", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectChangeFontStyle() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectChangeFontStyle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectChangeLineColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectChangeLineColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectCheckerboard() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectCheckerboard", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectCircle() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectCircle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectColorBlend() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectColorBlend", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectColorReveal() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectColorReveal", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectColorWave() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectColorWave", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectComplementaryColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectComplementaryColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectComplementaryColor2() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectComplementaryColor2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectContrastingColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectContrastingColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectCrawl() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectCrawl", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectCredits() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectCredits", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectCustom() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectCustom", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectDarken() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectDarken", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectDesaturate() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectDesaturate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectDescend() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectDescend", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectDiamond() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectDiamond", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectDissolve() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectDissolve", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectEaseIn() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectEaseIn", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectExpand() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectExpand", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectFade() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectFade", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectFadedSwivel() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectFadedSwivel", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectFadedZoom() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectFadedZoom", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectFlashBulb() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectFlashBulb", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectFlashOnce() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectFlashOnce", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectFlicker() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectFlicker", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectFlip() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectFlip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectFloat() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectFloat", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectFly() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectFly", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectFold() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectFold", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectGlide() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectGlide", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectGrowAndTurn() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectGrowAndTurn", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectGrowShrink() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectGrowShrink", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectGrowWithColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectGrowWithColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectLighten() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectLighten", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectLightSpeed() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectLightSpeed", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectMediaPause() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectMediaPause", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectMediaPlay() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectMediaPlay", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectMediaStop() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectMediaStop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPath4PointStar() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPath4PointStar", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPath5PointStar() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPath5PointStar", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPath6PointStar() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPath6PointStar", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPath8PointStar() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPath8PointStar", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathArcDown() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathArcDown", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathArcLeft() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathArcLeft", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathArcRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathArcRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathArcUp() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathArcUp", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathBean() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathBean", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathBounceLeft() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathBounceLeft", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathBounceRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathBounceRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathBuzzsaw() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathBuzzsaw", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathCircle() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathCircle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathCrescentMoon() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathCrescentMoon", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathCurvedSquare() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathCurvedSquare", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathCurvedX() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathCurvedX", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathCurvyLeft() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathCurvyLeft", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathCurvyRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathCurvyRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathCurvyStar() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathCurvyStar", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathDecayingWave() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathDecayingWave", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathDiagonalDownRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathDiagonalDownRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathDiagonalUpRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathDiagonalUpRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathDiamond() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathDiamond", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathDown() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathDown", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathEqualTriangle() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathEqualTriangle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathFigure8Four() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathFigure8Four", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathFootball() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathFootball", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathFunnel() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathFunnel", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathHeart() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathHeart", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathHeartbeat() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathHeartbeat", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathHexagon() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathHexagon", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathHorizontalFigure8() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathHorizontalFigure8", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathInvertedSquare() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathInvertedSquare", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathInvertedTriangle() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathInvertedTriangle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathLeft() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathLeft", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathLoopdeLoop() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathLoopdeLoop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathNeutron() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathNeutron", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathOctagon() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathOctagon", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathParallelogram() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathParallelogram", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathPeanut() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathPeanut", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathPentagon() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathPentagon", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathPlus() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathPlus", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathPointyStar() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathPointyStar", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathRightTriangle() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathRightTriangle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathSCurve1() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathSCurve1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathSCurve2() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathSCurve2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathSineWave() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathSineWave", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathSpiralLeft() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathSpiralLeft", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathSpiralRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathSpiralRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathSpring() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathSpring", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathSquare() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathSquare", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathStairsDown() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathStairsDown", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathSwoosh() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathSwoosh", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathTeardrop() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathTeardrop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathTrapezoid() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathTrapezoid", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathTurnDown() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathTurnDown", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathTurnRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathTurnRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathTurnUp() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathTurnUp", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathTurnUpRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathTurnUpRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathUp() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathUp", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathVerticalFigure8() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathVerticalFigure8", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathWave() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathWave", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPathZigzag() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPathZigzag", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPeek() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPeek", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPinwheel() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPinwheel", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectPlus() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectPlus", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectRandomBars() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectRandomBars", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectRandomEffects() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectRandomEffects", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectRiseUp() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectRiseUp", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectShimmer() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectShimmer", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectSling() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectSling", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectSpin() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectSpin", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectSpinner() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectSpinner", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectSpiral() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectSpiral", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectSplit() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectSplit", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectStretch() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectStretch", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectStretchy() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectStretchy", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectStrips() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectStrips", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectStyleEmphasis() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectStyleEmphasis", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectSwish() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectSwish", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectSwivel() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectSwivel", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectTeeter() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectTeeter", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectThinLine() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectThinLine", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectTransparency() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectTransparency", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectUnfold() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectUnfold", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectUnknown() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectUnknown", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectVerticalGrow() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectVerticalGrow", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectWave() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectWave", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectWedge() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectWedge", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectWheel() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectWheel", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectWhip() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectWhip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectWipe() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectWipe", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectZip() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectZip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimEffect_msoAnimEffectZoom() As String
            Get
                Return ResourceManager.GetString("MsoAnimEffect_msoAnimEffectZoom", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeAcross() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeAcross", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeDown() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeDown", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeDownLeft() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeDownLeft", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeDownRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeDownRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeFromBottom() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeFromBottom", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeFromLeft() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeFromLeft", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeFromRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeFromRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeFromTop() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeFromTop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeHorizontal() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeHorizontal", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeIn() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeIn", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeInHorizontal() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeInHorizontal", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeInVertical() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeInVertical", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeLeft() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeLeft", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeNone() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeNone", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeOut() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeOut", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeOutHorizontal() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeOutHorizontal", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeOutVertical() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeOutVertical", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeSpokes1() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeSpokes1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeSpokes2() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeSpokes2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeSpokes3() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeSpokes3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeSpokes4() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeSpokes4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeSpokes8() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeSpokes8", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeUp() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeUp", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeUpLeft() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeUpLeft", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeUpRight() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeUpRight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeVertical() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectSubtype_msoAnimFilterEffectSubtypeVertical", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeBarn() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeBarn", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeBlinds() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeBlinds", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeBox() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeBox", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeCheckerboard() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeCheckerboard", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeCircle() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeCircle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeDiamond() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeDiamond", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeDissolve() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeDissolve", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeFade() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeFade", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeImage() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeImage", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeNone() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeNone", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypePixelate() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypePixelate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypePlus() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypePlus", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeRandomBar() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeRandomBar", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeSlide() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeSlide", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeStretch() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeStretch", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeStrips() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeStrips", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeWedge() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeWedge", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeWheel() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeWheel", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimFilterEffectType_msoAnimFilterEffectTypeWipe() As String
            Get
                Return ResourceManager.GetString("MsoAnimFilterEffectType_msoAnimFilterEffectTypeWipe", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimHeight() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimHeight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimNone() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimNone", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimOpacity() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimOpacity", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimRotation() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimRotation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapeFillBackColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapeFillBackColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapeFillColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapeFillColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapeFillOn() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapeFillOn", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapeFillOpacity() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapeFillOpacity", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapeLineColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapeLineColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapeLineOn() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapeLineOn", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapePictureBrightness() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapePictureBrightness", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapePictureContrast() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapePictureContrast", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapePictureGamma() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapePictureGamma", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapePictureGrayscale() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapePictureGrayscale", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapeShadowColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapeShadowColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapeShadowOffsetX() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapeShadowOffsetX", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapeShadowOffsetY() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapeShadowOffsetY", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapeShadowOn() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapeShadowOn", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapeShadowOpacity() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapeShadowOpacity", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimShapeShadowType() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimShapeShadowType", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextBulletCharacter() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextBulletCharacter", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextBulletColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextBulletColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextBulletFontName() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextBulletFontName", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextBulletNumber() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextBulletNumber", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextBulletRelativeSize() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextBulletRelativeSize", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextBulletStyle() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextBulletStyle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextBulletType() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextBulletType", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextFontBold() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextFontBold", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextFontColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextFontColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextFontEmboss() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextFontEmboss", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextFontItalic() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextFontItalic", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextFontName() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextFontName", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextFontShadow() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextFontShadow", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextFontSize() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextFontSize", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextFontStrikeThrough() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextFontStrikeThrough", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextFontSubscript() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextFontSubscript", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextFontSuperscript() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextFontSuperscript", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimTextFontUnderline() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimTextFontUnderline", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimVisibility() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimVisibility", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimWidth() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimWidth", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimX() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimX", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimProperty_msoAnimY() As String
            Get
                Return ResourceManager.GetString("MsoAnimProperty_msoAnimY", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimType_msoAnimTypeColor() As String
            Get
                Return ResourceManager.GetString("MsoAnimType_msoAnimTypeColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimType_msoAnimTypeCommand() As String
            Get
                Return ResourceManager.GetString("MsoAnimType_msoAnimTypeCommand", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimType_msoAnimTypeFilter() As String
            Get
                Return ResourceManager.GetString("MsoAnimType_msoAnimTypeFilter", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimType_msoAnimTypeMotion() As String
            Get
                Return ResourceManager.GetString("MsoAnimType_msoAnimTypeMotion", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimType_msoAnimTypeProperty() As String
            Get
                Return ResourceManager.GetString("MsoAnimType_msoAnimTypeProperty", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimType_msoAnimTypeRotation() As String
            Get
                Return ResourceManager.GetString("MsoAnimType_msoAnimTypeRotation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimType_msoAnimTypeScale() As String
            Get
                Return ResourceManager.GetString("MsoAnimType_msoAnimTypeScale", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoAnimType_msoAnimTypeSet() As String
            Get
                Return ResourceManager.GetString("MsoAnimType_msoAnimTypeSet", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoThemeColorSchemeIndex_msoThemeAccent1() As String
            Get
                Return ResourceManager.GetString("MsoThemeColorSchemeIndex_msoThemeAccent1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoThemeColorSchemeIndex_msoThemeAccent2() As String
            Get
                Return ResourceManager.GetString("MsoThemeColorSchemeIndex_msoThemeAccent2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoThemeColorSchemeIndex_msoThemeAccent3() As String
            Get
                Return ResourceManager.GetString("MsoThemeColorSchemeIndex_msoThemeAccent3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoThemeColorSchemeIndex_msoThemeAccent4() As String
            Get
                Return ResourceManager.GetString("MsoThemeColorSchemeIndex_msoThemeAccent4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoThemeColorSchemeIndex_msoThemeAccent5() As String
            Get
                Return ResourceManager.GetString("MsoThemeColorSchemeIndex_msoThemeAccent5", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoThemeColorSchemeIndex_msoThemeAccent6() As String
            Get
                Return ResourceManager.GetString("MsoThemeColorSchemeIndex_msoThemeAccent6", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoThemeColorSchemeIndex_msoThemeDark1() As String
            Get
                Return ResourceManager.GetString("MsoThemeColorSchemeIndex_msoThemeDark1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoThemeColorSchemeIndex_msoThemeDark2() As String
            Get
                Return ResourceManager.GetString("MsoThemeColorSchemeIndex_msoThemeDark2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoThemeColorSchemeIndex_msoThemeFollowedHyperlink() As String
            Get
                Return ResourceManager.GetString("MsoThemeColorSchemeIndex_msoThemeFollowedHyperlink", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoThemeColorSchemeIndex_msoThemeHyperlink() As String
            Get
                Return ResourceManager.GetString("MsoThemeColorSchemeIndex_msoThemeHyperlink", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoThemeColorSchemeIndex_msoThemeLight1() As String
            Get
                Return ResourceManager.GetString("MsoThemeColorSchemeIndex_msoThemeLight1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MsoThemeColorSchemeIndex_msoThemeLight2() As String
            Get
                Return ResourceManager.GetString("MsoThemeColorSchemeIndex_msoThemeLight2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonAbout() As String
            Get
                Return ResourceManager.GetString("RibbonButtonAbout", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonAboutScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonAboutScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonAboutSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonAboutSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonAddDeleteWatermark() As String
            Get
                Return ResourceManager.GetString("RibbonButtonAddDeleteWatermark", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonAddDeleteWatermarkScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonAddDeleteWatermarkScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonAddDeleteWatermarkSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonAddDeleteWatermarkSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonAdjustmentsEditor() As String
            Get
                Return ResourceManager.GetString("RibbonButtonAdjustmentsEditor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonAdjustmentsEditorScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonAdjustmentsEditorScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonAdjustmentsEditorSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonAdjustmentsEditorSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonAlignmentTool() As String
            Get
                Return ResourceManager.GetString("RibbonButtonAlignmentTool", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonAlignmentToolScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonAlignmentToolScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonAlignmentToolSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonAlignmentToolSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonCircleCopy() As String
            Get
                Return ResourceManager.GetString("RibbonButtonCircleCopy", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonCircleCopyScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonCircleCopyScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonCircleCopySuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonCircleCopySuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonColorLab() As String
            Get
                Return ResourceManager.GetString("RibbonButtonColorLab", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonColorLabScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonColorLabScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonColorLabSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonColorLabSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonColorPicker() As String
            Get
                Return ResourceManager.GetString("RibbonButtonColorPicker", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonColorPickerScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonColorPickerScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonColorPickerSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonColorPickerSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonCountDown() As String
            Get
                Return ResourceManager.GetString("RibbonButtonCountDown", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonCountDownScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonCountDownScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonCountDownSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonCountDownSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonCropPicture() As String
            Get
                Return ResourceManager.GetString("RibbonButtonCropPicture", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonCropPictureScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonCropPictureScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonCropPictureSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonCropPictureSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteAllSlidesAnimation() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteAllSlidesAnimation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteAllSlidesAnimationScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteAllSlidesAnimationScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteAllSlidesAnimationSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteAllSlidesAnimationSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteAnimation() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteAnimation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteAnimationDone() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteAnimationDone", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteAnimationScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteAnimationScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteAnimationSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteAnimationSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteCurrentSlideAnimation() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteCurrentSlideAnimation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteCurrentSlideAnimationScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteCurrentSlideAnimationScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteCurrentSlideAnimationSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteCurrentSlideAnimationSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteSelectedSlidesAnimation() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteSelectedSlidesAnimation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteSelectedSlidesAnimationScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteSelectedSlidesAnimationScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteSelectedSlidesAnimationSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteSelectedSlidesAnimationSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteUnusedLayout() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteUnusedLayout", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteUnusedLayoutDone() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteUnusedLayoutDone", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteUnusedLayoutScan() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteUnusedLayoutScan", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteUnusedLayoutScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteUnusedLayoutScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonDeleteUnusedLayoutSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonDeleteUnusedLayoutSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonExportImages() As String
            Get
                Return ResourceManager.GetString("RibbonButtonExportImages", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonExportImagesScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonExportImagesScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonExportImagesSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonExportImagesSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonExportVideo() As String
            Get
                Return ResourceManager.GetString("RibbonButtonExportVideo", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonExportVideoNotSupport() As String
            Get
                Return ResourceManager.GetString("RibbonButtonExportVideoNotSupport", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonExportVideoScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonExportVideoScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonExportVideoSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonExportVideoSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonFeedback() As String
            Get
                Return ResourceManager.GetString("RibbonButtonFeedback", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonFeedbackScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonFeedbackScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonFeedbackSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonFeedbackSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonHelpDialogLauncherScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonHelpDialogLauncherScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonHelpDialogLauncherSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonHelpDialogLauncherSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonJoinImages() As String
            Get
                Return ResourceManager.GetString("RibbonButtonJoinImages", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonJoinImagesScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonJoinImagesScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonJoinImagesSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonJoinImagesSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonLineEndEffect() As String
            Get
                Return ResourceManager.GetString("RibbonButtonLineEndEffect", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonLineEndEffectScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonLineEndEffectScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonLineEndEffectSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonLineEndEffectSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonOnekeyLibrary() As String
            Get
                Return ResourceManager.GetString("RibbonButtonOnekeyLibrary", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonOnekeyLibraryScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonOnekeyLibraryScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonOnekeyLibrarySuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonOnekeyLibrarySuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonOptions() As String
            Get
                Return ResourceManager.GetString("RibbonButtonOptions", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonOrientationCopyPaste() As String
            Get
                Return ResourceManager.GetString("RibbonButtonOrientationCopyPaste", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonOrientationCopyPasteScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonOrientationCopyPasteScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonOrientationCopyPasteSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonOrientationCopyPasteSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonRectangleCopy() As String
            Get
                Return ResourceManager.GetString("RibbonButtonRectangleCopy", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonRectangleCopyScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonRectangleCopyScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonRectangleCopySuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonRectangleCopySuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonRestore() As String
            Get
                Return ResourceManager.GetString("RibbonButtonRestore", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonRestoreDone() As String
            Get
                Return ResourceManager.GetString("RibbonButtonRestoreDone", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonRestoreInfo() As String
            Get
                Return ResourceManager.GetString("RibbonButtonRestoreInfo", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonRestoreScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonRestoreScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonRestoreSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonRestoreSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonSaveAsImagePPT() As String
            Get
                Return ResourceManager.GetString("RibbonButtonSaveAsImagePPT", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonSaveAsImagePPTFilter() As String
            Get
                Return ResourceManager.GetString("RibbonButtonSaveAsImagePPTFilter", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonSaveAsImagePPTScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonSaveAsImagePPTScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonSaveAsImagePPTSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonSaveAsImagePPTSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonShapeLock() As String
            Get
                Return ResourceManager.GetString("RibbonButtonShapeLock", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonShapeLockScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonShapeLockScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonShapeLockSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonShapeLockSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonShowDialogLauncher() As String
            Get
                Return ResourceManager.GetString("RibbonButtonShowDialogLauncher", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonShowDialogLauncherScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonShowDialogLauncherScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonShowDialogLauncherSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonShowDialogLauncherSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonSwitchEdition() As String
            Get
                Return ResourceManager.GetString("RibbonButtonSwitchEdition", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonSwitchEditionScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonSwitchEditionScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonSwitchEditionSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonSwitchEditionSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonTellFriends() As String
            Get
                Return ResourceManager.GetString("RibbonButtonTellFriends", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonTellFriendsScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonTellFriendsScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonTellFriendsSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonTellFriendsSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonTimeScale() As String
            Get
                Return ResourceManager.GetString("RibbonButtonTimeScale", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonTimeScaleScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonTimeScaleScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonTimeScaleSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonTimeScaleSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonTutorials() As String
            Get
                Return ResourceManager.GetString("RibbonButtonTutorials", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonTutorialsScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonTutorialsScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonTutorialsSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonTutorialsSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonTween() As String
            Get
                Return ResourceManager.GetString("RibbonButtonTween", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonTweenScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonTweenScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonTweenSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonTweenSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonUpdate() As String
            Get
                Return ResourceManager.GetString("RibbonButtonUpdate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonUpdateScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonUpdateScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonUpdateSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonUpdateSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonZoomIt() As String
            Get
                Return ResourceManager.GetString("RibbonButtonZoomIt", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonZoomItScreenTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonZoomItScreenTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonButtonZoomItSuperTip() As String
            Get
                Return ResourceManager.GetString("RibbonButtonZoomItSuperTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonGroupAnimation() As String
            Get
                Return ResourceManager.GetString("RibbonGroupAnimation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonGroupDesign() As String
            Get
                Return ResourceManager.GetString("RibbonGroupDesign", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonGroupHelp() As String
            Get
                Return ResourceManager.GetString("RibbonGroupHelp", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonGroupPublish() As String
            Get
                Return ResourceManager.GetString("RibbonGroupPublish", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonGroupShow() As String
            Get
                Return ResourceManager.GetString("RibbonGroupShow", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonGroupStandard() As String
            Get
                Return ResourceManager.GetString("RibbonGroupStandard", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonMenuLanguage() As String
            Get
                Return ResourceManager.GetString("RibbonMenuLanguage", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RibbonMenuSettings() As String
            Get
                Return ResourceManager.GetString("RibbonMenuSettings", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextAffirmative() As String
            Get
                Return ResourceManager.GetString("TextAffirmative", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextApply() As String
            Get
                Return ResourceManager.GetString("TextApply", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextApplyTo() As String
            Get
                Return ResourceManager.GetString("TextApplyTo", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextCancel() As String
            Get
                Return ResourceManager.GetString("TextCancel", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextDone() As String
            Get
                Return ResourceManager.GetString("TextDone", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextDontShowNextTime() As String
            Get
                Return ResourceManager.GetString("TextDontShowNextTime", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextDontShowNextTimeToolTip() As String
            Get
                Return ResourceManager.GetString("TextDontShowNextTimeToolTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextExit() As String
            Get
                Return ResourceManager.GetString("TextExit", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextHelp() As String
            Get
                Return ResourceManager.GetString("TextHelp", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextNext() As String
            Get
                Return ResourceManager.GetString("TextNext", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextNo() As String
            Get
                Return ResourceManager.GetString("TextNo", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextNoSlidesAreSelected() As String
            Get
                Return ResourceManager.GetString("TextNoSlidesAreSelected", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextPleaseWait() As String
            Get
                Return ResourceManager.GetString("TextPleaseWait", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextPositingSelectedPictures() As String
            Get
                Return ResourceManager.GetString("TextPositingSelectedPictures", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextPrevious() As String
            Get
                Return ResourceManager.GetString("TextPrevious", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextProcessing() As String
            Get
                Return ResourceManager.GetString("TextProcessing", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextRefresh() As String
            Get
                Return ResourceManager.GetString("TextRefresh", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextReset() As String
            Get
                Return ResourceManager.GetString("TextReset", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextSave() As String
            Get
                Return ResourceManager.GetString("TextSave", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextSaveAs() As String
            Get
                Return ResourceManager.GetString("TextSaveAs", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextSaveTo() As String
            Get
                Return ResourceManager.GetString("TextSaveTo", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextSetting() As String
            Get
                Return ResourceManager.GetString("TextSetting", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextSwitchTopmost() As String
            Get
                Return ResourceManager.GetString("TextSwitchTopmost", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextWarning() As String
            Get
                Return ResourceManager.GetString("TextWarning", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TextYes() As String
            Get
                Return ResourceManager.GetString("TextYes", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property UpdateJson() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("UpdateJson", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Public ReadOnly Property UserControlSlidesSelectorAllSlides() As String
            Get
                Return ResourceManager.GetString("UserControlSlidesSelectorAllSlides", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property UserControlSlidesSelectorCurrentSelectedSlides() As String
            Get
                Return ResourceManager.GetString("UserControlSlidesSelectorCurrentSelectedSlides", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property UserControlSlidesSelectorIncludingHiddenSlides() As String
            Get
                Return ResourceManager.GetString("UserControlSlidesSelectorIncludingHiddenSlides", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property UserControlSlidesSelectorNotMatch() As String
            Get
                Return ResourceManager.GetString("UserControlSlidesSelectorNotMatch", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property UserControlSlidesSelectorSlidesRange() As String
            Get
                Return ResourceManager.GetString("UserControlSlidesSelectorSlidesRange", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
