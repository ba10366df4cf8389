' Stand-in for PowerPoint behind NetOffice's API: the Office and PowerPoint enums the add-in names, with Office's values.

Namespace NetOffice.OfficeApi.Enums

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
        msoTriStateMixed = -2
        msoTriStateToggle = -3
    End Enum

    Public Enum MsoShapeType
        msoShapeTypeMixed = -2
        msoAutoShape = 1
        msoChart = 3
        msoFreeform = 5
        msoGroup = 6
        msoLine = 9
        msoPicture = 13
        msoPlaceholder = 14
        msoTextBox = 17
        msoTable = 19
        msoSmartArt = 24
    End Enum

    ''' <summary>
    ''' Office's MsoAutoShapeType has far more members than these; only the ones declared here have
    ''' names, with Office's values, so any other shape number passes through as an unnamed value
    ''' whose ToString gives digits.
    ''' </summary>
    Public Enum MsoAutoShapeType
        msoShapeMixed = -2
        msoShapeRectangle = 1
        msoShapeParallelogram = 2
        msoShapeTrapezoid = 3
        msoShapeDiamond = 4
        msoShapeRoundedRectangle = 5
        msoShapeOctagon = 6
        msoShapeIsoscelesTriangle = 7
        msoShapeRightTriangle = 8
        msoShapeOval = 9
        msoShapeHexagon = 10
        msoShapeCross = 11
        msoShapeBlockArc = 20
        msoShapeArc = 25
        msoShapeRightArrow = 33
        msoShapeCircularArrow = 60
        msoShapeNotPrimitive = 138
        msoShapePie = 142
        msoShapeChord = 161
    End Enum

    Public Enum MsoZOrderCmd
        msoBringToFront = 0
        msoSendToBack = 1
        msoBringForward = 2
        msoSendBackward = 3
        msoBringInFrontOfText = 4
        msoSendBehindText = 5
    End Enum

    Public Enum MsoMergeCmd
        msoMergeUnion = 1
        msoMergeCombine = 2
        msoMergeFragment = 3
        msoMergeIntersect = 4
        msoMergeSubtract = 5
    End Enum

    Public Enum MsoFillType
        msoFillMixed = -2
        msoFillSolid = 1
        msoFillPatterned = 2
        msoFillGradient = 3
        msoFillTextured = 4
        msoFillBackground = 5
        msoFillPicture = 6
    End Enum

    Public Enum MsoReflectionType
        msoReflectionTypeMixed = -2
        msoReflectionTypeNone = 0
        msoReflectionType1 = 1
        msoReflectionType2 = 2
        msoReflectionType3 = 3
        msoReflectionType4 = 4
        msoReflectionType5 = 5
        msoReflectionType6 = 6
        msoReflectionType7 = 7
        msoReflectionType8 = 8
        msoReflectionType9 = 9
    End Enum

    Public Enum MsoSoftEdgeType
        msoSoftEdgeTypeMixed = -2
        msoSoftEdgeTypeNone = 0
        msoSoftEdgeType1 = 1
        msoSoftEdgeType2 = 2
        msoSoftEdgeType3 = 3
        msoSoftEdgeType4 = 4
        msoSoftEdgeType5 = 5
        msoSoftEdgeType6 = 6
    End Enum

    Public Enum MsoExtrusionColorType
        msoExtrusionColorTypeMixed = -2
        msoExtrusionColorAutomatic = 1
        msoExtrusionColorCustom = 2
    End Enum

    Public Enum MsoAppLanguageID
        msoLanguageIDInstall = 1
        msoLanguageIDUI = 2
        msoLanguageIDHelp = 3
        msoLanguageIDExeMode = 4
        msoLanguageIDUIPrevious = 5
    End Enum

    Public Enum MsoFontLanguageIndex
        msoThemeLatin = 1
        msoThemeComplexScript = 2
        msoThemeEastAsian = 3
    End Enum

    Public Enum MsoThemeColorSchemeIndex
        msoThemeDark1 = 1
        msoThemeLight1 = 2
        msoThemeDark2 = 3
        msoThemeLight2 = 4
        msoThemeAccent1 = 5
        msoThemeAccent2 = 6
        msoThemeAccent3 = 7
        msoThemeAccent4 = 8
        msoThemeAccent5 = 9
        msoThemeAccent6 = 10
        msoThemeHyperlink = 11
        msoThemeFollowedHyperlink = 12
    End Enum

    Public Enum MsoAlignCmd
        msoAlignLefts = 0
        msoAlignCenters = 1
        msoAlignRights = 2
        msoAlignTops = 3
        msoAlignMiddles = 4
        msoAlignBottoms = 5
    End Enum

    Public Enum MsoDistributeCmd
        msoDistributeHorizontally = 0
        msoDistributeVertically = 1
    End Enum

End Namespace

Namespace NetOffice.PowerPointApi.Enums

    ''' <summary>
    ''' Office's PpSaveAsFileType also has formats not declared here, such as RTF and XPS; a cast of
    ''' such a value still works but gives a value with no name.
    ''' </summary>
    Public Enum PpSaveAsFileType
        ppSaveAsPresentation = 1
        ppSaveAsTemplate = 5
        ppSaveAsShow = 7
        ppSaveAsDefault = 11
        ppSaveAsGIF = 16
        ppSaveAsJPG = 17
        ppSaveAsPNG = 18
        ppSaveAsBMP = 19
        ppSaveAsTIF = 21
        ppSaveAsOpenXMLPresentation = 24
        ppSaveAsOpenXMLPresentationMacroEnabled = 25
        ppSaveAsOpenXMLTemplate = 26
        ppSaveAsOpenXMLShow = 28
        ppSaveAsPDF = 32
        ppSaveAsWMV = 37
        ppSaveAsMP4 = 39
    End Enum

    Public Enum PpSelectionType
        ppSelectionNone = 0
        ppSelectionSlides = 1
        ppSelectionShapes = 2
        ppSelectionText = 3
    End Enum

    Public Enum PpEntryEffect
        ppEffectMixed = -2
        ppEffectNone = 0
        ppEffectCut = 257
        ppEffectFade = 1793
    End Enum

    Public Enum PpSlideLayout
        ppLayoutTitle = 1
        ppLayoutText = 2
        ppLayoutTitleOnly = 11
        ppLayoutBlank = 12
        ppLayoutCustom = 32
        ppLayoutSectionHeader = 33
        ppLayoutComparison = 34
        ppLayoutContentWithCaption = 35
        ppLayoutPictureWithCaption = 36
    End Enum

    Public Enum MsoAnimEffect
        msoAnimEffectCustom = 0
        msoAnimEffectAppear = 1
        msoAnimEffectFly = 2
        msoAnimEffectFade = 10
        msoAnimEffectFlashOnce = 11
        msoAnimEffectWipe = 22
        msoAnimEffectZoom = 23
        msoAnimEffectGrowShrink = 59
        msoAnimEffectSpin = 61
        msoAnimEffectPathRight = 149
    End Enum

    Public Enum MsoAnimTriggerType
        msoAnimTriggerMixed = -1
        msoAnimTriggerNone = 0
        msoAnimTriggerOnPageClick = 1
        msoAnimTriggerWithPrevious = 2
        msoAnimTriggerAfterPrevious = 3
        msoAnimTriggerOnShapeClick = 4
    End Enum

    Public Enum MsoAnimType
        msoAnimTypeMixed = -2
        msoAnimTypeNone = 0
        msoAnimTypeMotion = 1
        msoAnimTypeColor = 2
        msoAnimTypeScale = 3
        msoAnimTypeRotation = 4
        msoAnimTypeProperty = 5
        msoAnimTypeCommand = 6
        msoAnimTypeFilter = 7
        msoAnimTypeSet = 8
    End Enum

End Namespace
