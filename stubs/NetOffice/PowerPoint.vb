' Stand-in for PowerPoint behind NetOffice's API: the application, presentations, slides and shapes, kept in memory.
Imports System.Drawing
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Namespace NetOffice.PowerPointApi

    Public Delegate Sub Application_WindowActivateEventHandler(Pres As Presentation, Wn As DocumentWindow)
    Public Delegate Sub Application_WindowSelectionChangeEventHandler(Sel As Selection)
    Public Delegate Sub Application_SlideSelectionChangedEventHandler(SldRange As SlideRange)
    Public Delegate Sub Application_SlideShowEndEventHandler(Pres As Presentation)

#Region "Application"

    Public Class _Application
        Inherits COMObject

        Friend _activeWindow As DocumentWindow
        Friend _untitled As Integer

        Friend Sub New()
            Presentations = New Presentations(DirectCast(Me, Application))
        End Sub

        Public ReadOnly Property Presentations As Presentations
        Public ReadOnly Property LanguageSettings As New LanguageSettings()
        ''' <summary>
        ''' Version is a fixed "16.0" here until a host sets it, and it is writable; in PowerPoint
        ''' it is read-only and reports the installed program.
        ''' </summary>
        Public Property Version As String = "16.0"
        ''' <summary>The folder PowerPoint runs from; the host's folder unless set.</summary>
        Public Property Path As String = AppDomain.CurrentDomain.BaseDirectory

        Public ReadOnly Property ActiveWindow As DocumentWindow
            Get
                If _activeWindow Is Nothing Then Throw Fail("Application.ActiveWindow : Invalid request.  There is no currently active document window.")
                Return _activeWindow
            End Get
        End Property

        Public ReadOnly Property ActivePresentation As Presentation
            Get
                If _activeWindow Is Nothing Then Throw Fail("Application.ActivePresentation : Invalid request.  There is no active presentation.")
                Return _activeWindow.Presentation
            End Get
        End Property

        ''' <summary>PowerPoint's undo stack is not kept; a new entry changes nothing here.</summary>
        Public Sub StartNewUndoEntry()
        End Sub
    End Class

    ''' <summary>
    ''' The running PowerPoint. The last one created (or the one passed to SetActiveInstance or to an add-in's
    ''' OnConnection) is what GetActiveInstance returns. The Raise* calls let a host fire PowerPoint's events.
    ''' </summary>
    Public Class Application
        Inherits _Application

        Private Shared _active As Application

        Public Event WindowActivateEvent As Application_WindowActivateEventHandler
        Public Event WindowSelectionChangeEvent As Application_WindowSelectionChangeEventHandler
        Public Event SlideSelectionChangedEvent As Application_SlideSelectionChangedEventHandler
        Public Event SlideShowEndEvent As Application_SlideShowEndEventHandler

        Public Sub New()
            ' Constructing an Application here starts no PowerPoint process and connects to none;
            ' it only becomes the instance that GetActiveInstance returns, whereas NetOffice's
            ' constructor creates or attaches to a running PowerPoint through COM.
            _active = Me
        End Sub

        Public Shared Function GetActiveInstance(Optional throwOnError As Boolean = False) As Application
            If _active Is Nothing AndAlso throwOnError Then Throw Fail("No running instance of PowerPoint.")
            Return _active
        End Function

        Public Shared Sub SetActiveInstance(application As Application)
            _active = application
        End Sub

        Public Sub RaiseWindowActivate(Pres As Presentation, Wn As DocumentWindow)
            RaiseEvent WindowActivateEvent(Pres, Wn)
        End Sub

        ''' <summary>Raises WindowSelectionChange with the given selection, or with the active window's.</summary>
        Public Sub RaiseWindowSelectionChange(Optional Sel As Selection = Nothing)
            RaiseEvent WindowSelectionChangeEvent(If(Sel, ActiveWindow.Selection))
        End Sub

        ''' <summary>Raises SlideSelectionChanged with the given slides, or with the active window's selected slides.</summary>
        Public Sub RaiseSlideSelectionChanged(Optional SldRange As SlideRange = Nothing)
            RaiseEvent SlideSelectionChangedEvent(If(SldRange, ActiveWindow.Selection.SlideRange))
        End Sub

        Public Sub RaiseSlideShowEnd(Pres As Presentation)
            RaiseEvent SlideShowEndEvent(Pres)
        End Sub
    End Class

    Public Class Presentations
        Inherits COMList(Of Presentation)

        Private ReadOnly _app As Application

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property

        ''' <summary>A new presentation with one design (eleven layouts) and no slides, shown in a new active window.</summary>
        Public Function Add(Optional WithWindow As MsoTriState = MsoTriState.msoTrue) As Presentation
            _app._untitled += 1
            Dim pres As New Presentation(_app, "Presentation" & _app._untitled)
            pres.Designs.Add("Office Theme")
            Return Show(pres, WithWindow)
        End Function

        ''' <summary>Opens a file this PowerPoint saved (as it was when saved); any other file opens as an empty presentation.</summary>
        Public Function Open(FileName As String, Optional [ReadOnly] As MsoTriState = MsoTriState.msoFalse, Optional Untitled As MsoTriState = MsoTriState.msoFalse, Optional WithWindow As MsoTriState = MsoTriState.msoTrue) As Presentation
            If Not IO.File.Exists(FileName) Then Throw Fail("Presentations.Open : PowerPoint couldn't open the file " & FileName & ".")
            Dim saved As Presentation = TryCast(Store.Take(Files.ReadToken(FileName)), Presentation)
            Dim pres As Presentation
            If saved IsNot Nothing Then
                pres = Cloner.Copy(saved, saved._app, _app)
            Else
                pres = New Presentation(_app, "")
                pres.Designs.Add("Office Theme")
            End If
            ' Untitled is ignored here, so the presentation always takes the file's name and
            ' folder; PowerPoint opens an untitled copy when Untitled is msoTrue.
            pres.SetFile(IO.Path.GetFullPath(FileName))
            pres._readOnly = [ReadOnly]
            Return Show(pres, WithWindow)
        End Function

        Private Function Show(pres As Presentation, withWindow As MsoTriState) As Presentation
            pres._windows = New DocumentWindows()
            pres._show = Nothing
            Items.Add(pres)
            If withWindow <> MsoTriState.msoFalse Then
                Dim wn As New DocumentWindow(pres)
                pres._windows.Items.Add(wn)
                wn.Activate()
            End If
            Return pres
        End Function
    End Class

#End Region

#Region "Presentation"

    Public Class _Presentation
        Inherits COMObject

        Friend _app As Application
        Friend _name As String
        Friend _path As String = ""
        Friend _readOnly As MsoTriState = MsoTriState.msoFalse
        Friend _windows As New DocumentWindows()
        Friend _show As SlideShowWindow
        Friend _lastSlideId As Integer = 255

        Friend Sub New(app As Application, name As String)
            _app = app
            _name = name
            Slides = New Slides(Self)
            Designs = New Designs(Self)
            SlideShowSettings = New SlideShowSettings(Self)
        End Sub

        Private Function Self() As Presentation
            Return DirectCast(Me, Presentation)
        End Function

        Public ReadOnly Property Slides As Slides
        Public ReadOnly Property Designs As Designs
        Public ReadOnly Property SlideShowSettings As SlideShowSettings
        Public ReadOnly Property PageSetup As New PageSetup()

        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return _app
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return _path
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                Return If(_path = "", _name, IO.Path.Combine(_path, _name))
            End Get
        End Property

        Public ReadOnly Property [ReadOnly] As MsoTriState
            Get
                Return _readOnly
            End Get
        End Property

        Public ReadOnly Property Windows As DocumentWindows
            Get
                Return _windows
            End Get
        End Property

        Public ReadOnly Property SlideMaster As Master
            Get
                Return Designs(1).SlideMaster
            End Get
        End Property

        ''' <summary>The running slide show's window, or Nothing when no show runs.</summary>
        Public ReadOnly Property SlideShowWindow As SlideShowWindow
            Get
                Return _show
            End Get
        End Property

        ''' <summary>Image types write one blank image per slide into the folder FileName; presentation types write the file and rename the presentation.</summary>
        Public Sub SaveAs(FileName As String, Optional FileFormat As PpSaveAsFileType = PpSaveAsFileType.ppSaveAsDefault, Optional EmbedTrueTypeFonts As MsoTriState = MsoTriState.msoTriStateMixed)
            ' EmbedTrueTypeFonts is ignored by SaveAs and SaveCopyAs in this stub; PowerPoint
            ' embeds the presentation's TrueType fonts when it is msoTrue.
            If Files.WriteAs(Self, FileName, FileFormat) Then SetFile(IO.Path.GetFullPath(FileName))
        End Sub

        Public Sub SaveCopyAs(FileName As String, Optional FileFormat As PpSaveAsFileType = PpSaveAsFileType.ppSaveAsDefault, Optional EmbedTrueTypeFonts As MsoTriState = MsoTriState.msoTriStateMixed)
            Files.WriteAs(Self, FileName, FileFormat)
        End Sub

        Public Sub Save()
            If _path = "" Then Throw Fail("Presentation.Save : The presentation has not been saved yet; use SaveAs.")
            Files.WriteAs(Self, FullName, PpSaveAsFileType.ppSaveAsDefault)
        End Sub

        ''' <summary>Writes a placeholder video file (an empty MP4 container for .mp4).</summary>
        Public Sub CreateVideo(FileName As String, Optional UseTimingsAndNarrations As Boolean = True, Optional DefaultSlideDuration As Integer = 5, Optional VertResolution As Integer = 720, Optional FramesPerSecond As Integer = 30, Optional Quality As Integer = 85)
            ' Only FileName is used here, and the file exists as soon as the call returns;
            ' PowerPoint renders the video in the background with the given timing, resolution,
            ' frame rate and quality, and reports progress through the presentation's
            ' CreateVideoStatus.
            Files.WriteVideo(FileName)
        End Sub

        Friend Function NextSlideId() As Integer
            _lastSlideId += 1
            Return _lastSlideId
        End Function

        Friend Sub SetFile(fullName As String)
            _path = IO.Path.GetDirectoryName(fullName)
            _name = IO.Path.GetFileName(fullName)
        End Sub
    End Class

    Public Class Presentation
        Inherits _Presentation

        Friend Sub New(app As Application, name As String)
            MyBase.New(app, name)
        End Sub
    End Class

    Public Class PageSetup
        Inherits COMObject

        Public Property SlideWidth As Single = 960
        Public Property SlideHeight As Single = 540
    End Class

    Public Class Designs
        Inherits COMList(Of Design)

        Friend _pres As Presentation

        Friend Sub New(pres As Presentation)
            _pres = pres
        End Sub

        ''' <summary>Adds a design whose master has PowerPoint's eleven layouts.</summary>
        Public Function Add(designName As String, Optional Index As Integer = -1) As Design
            Dim d As New Design(_pres, designName)
            If Index < 1 OrElse Index > Items.Count Then Items.Add(d) Else Items.Insert(Index - 1, d)
            Return d
        End Function
    End Class

    Public Class Design
        Inherits COMObject

        Private Shared ReadOnly LayoutNames() As String = {"Title Slide", "Title and Content", "Section Header", "Two Content", "Comparison",
            "Title Only", "Blank", "Content with Caption", "Picture with Caption", "Title and Vertical Text", "Vertical Title and Text"}

        Friend _pres As Presentation

        Friend Sub New(pres As Presentation, name As String)
            _pres = pres
            Me.Name = name
            SlideMaster = New Master(Me)
            For Each layoutName As String In LayoutNames
                SlideMaster.CustomLayouts.Items.Add(New CustomLayout(Me, layoutName))
            Next
        End Sub

        Public Property Name As String
        Public ReadOnly Property SlideMaster As Master

        Public ReadOnly Property Index As Integer
            Get
                Return _pres.Designs.Items.IndexOf(Me) + 1
            End Get
        End Property

        ''' <summary>Fails while a slide uses one of its layouts, or when it is the only design.</summary>
        Public Sub Delete()
            If _pres.Slides.Items.Any(Function(s) s._layout IsNot Nothing AndAlso s._layout._design Is Me) Then Throw Fail("Design.Delete : Invalid request.  The design is in use.")
            If _pres.Designs.Count = 1 Then Throw Fail("Design.Delete : Invalid request.  A presentation needs at least one design.")
            _pres.Designs.Items.Remove(Me)
        End Sub
    End Class

    Public Class Master
        Inherits COMObject

        Private ReadOnly _design As Design

        Friend Sub New(design As Design)
            _design = design
        End Sub

        Public ReadOnly Property CustomLayouts As New CustomLayouts()
        Public ReadOnly Property Theme As New OfficeTheme()

        Public ReadOnly Property Design As Design
            Get
                Return _design
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _design.Name
            End Get
        End Property
    End Class

    Public Class CustomLayouts
        Inherits COMList(Of CustomLayout)
    End Class

    Public Class CustomLayout
        Inherits COMObject

        Friend _design As Design

        Friend Sub New(design As Design, name As String)
            _design = design
            Me.Name = name
        End Sub

        Public Property Name As String

        Public ReadOnly Property Design As Design
            Get
                Return _design
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return _design.SlideMaster.CustomLayouts.Items.IndexOf(Me) + 1
            End Get
        End Property

        ''' <summary>Fails while a slide uses the layout, as PowerPoint does.</summary>
        Public Sub Delete()
            If _design._pres.Slides.Items.Any(Function(s) s._layout Is Me) Then Throw Fail("CustomLayout.Delete : Invalid request.  The layout is in use by a slide.")
            _design.SlideMaster.CustomLayouts.Items.Remove(Me)
        End Sub
    End Class

    Public Class SlideShowSettings
        Inherits COMObject

        Private ReadOnly _pres As Presentation

        Friend Sub New(pres As Presentation)
            _pres = pres
        End Sub

        Public Function Run() As SlideShowWindow
            ' Run raises no SlideShowBegin event in this stub, although PowerPoint does;
            ' SlideShowEnd is raised only from the view's Exit.
            _pres._show = New SlideShowWindow(_pres)
            Return _pres._show
        End Function
    End Class

    Public Class SlideShowWindow
        Inherits COMObject

        Private ReadOnly _pres As Presentation

        Friend Sub New(pres As Presentation)
            _pres = pres
            View = New SlideShowView(pres)
            Width = pres.PageSetup.SlideWidth
            Height = pres.PageSetup.SlideHeight
        End Sub

        Public ReadOnly Property View As SlideShowView
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single

        Public ReadOnly Property Presentation As Presentation
            Get
                Return _pres
            End Get
        End Property
    End Class

    Public Class SlideShowView
        Inherits COMObject

        Private ReadOnly _pres As Presentation

        Friend Sub New(pres As Presentation)
            _pres = pres
            CurrentShowPosition = If(pres.Slides.Count > 0, 1, 0)
        End Sub

        ''' <summary>
        ''' CurrentShowPosition can be set directly in this stub; in PowerPoint it is read-only and
        ''' changes only as the show moves, for example through GotoSlide.
        ''' </summary>
        Public Property CurrentShowPosition As Integer

        Public ReadOnly Property Slide As Slide
            Get
                Return _pres.Slides(CurrentShowPosition)
            End Get
        End Property

        Public Sub GotoSlide(Index As Integer, Optional ResetSlide As MsoTriState = MsoTriState.msoTrue)
            If Index < 1 OrElse Index > _pres.Slides.Count Then Throw Fail("SlideShowView.GotoSlide : Invalid request.  Slide index out of range.")
            CurrentShowPosition = Index
        End Sub

        ''' <summary>Ends the show and raises SlideShowEnd.</summary>
        Public Sub [Exit]()
            If _pres._show IsNot Nothing AndAlso _pres._show.View Is Me Then
                _pres._show = Nothing
                _pres._app.RaiseSlideShowEnd(_pres)
            End If
        End Sub
    End Class

#End Region

#Region "Windows and selection"

    Public Class DocumentWindows
        Inherits COMList(Of DocumentWindow)
    End Class

    Public Class DocumentWindow
        Inherits COMObject

        Private ReadOnly _pres As Presentation

        Friend Sub New(pres As Presentation)
            _pres = pres
            Selection = New Selection()
            View = New View(pres)
        End Sub

        Public ReadOnly Property Selection As Selection
        Public ReadOnly Property View As View

        Public ReadOnly Property Presentation As Presentation
            Get
                Return _pres
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return _pres._app
            End Get
        End Property

        Public ReadOnly Property Active As MsoTriState
            Get
                Return If(_pres._app._activeWindow Is Me, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        ''' <summary>Makes this the active window and raises WindowActivate.</summary>
        Public Sub Activate()
            _pres._app._activeWindow = Me
            _pres._app.RaiseWindowActivate(_pres, Me)
        End Sub
    End Class

    Public Class View
        Inherits COMObject

        Private ReadOnly _pres As Presentation
        Friend _slide As Slide

        Friend Sub New(pres As Presentation)
            _pres = pres
        End Sub

        ''' <summary>The slide shown in the window: the last one selected or gone to, else the first.</summary>
        Public Property Slide As Object
            Get
                If _slide Is Nothing OrElse _slide._deleted Then _slide = _pres.Slides.Items.FirstOrDefault()
                Return _slide
            End Get
            Set(value As Object)
                _slide = DirectCast(value, Slide)
            End Set
        End Property

        Public Sub GotoSlide(Index As Integer)
            _slide = _pres.Slides(Index)
        End Sub
    End Class

    ''' <summary>What is selected in a window: shapes of one slide, or slides, or nothing.</summary>
    Public Class Selection
        Inherits COMObject

        Friend _shapes As New List(Of Shape)
        Friend _slides As New List(Of Slide)

        Private Sub Prune()
            _shapes.RemoveAll(Function(s) s._deleted OrElse s.SlideOf() Is Nothing OrElse s.SlideOf()._deleted)
            _slides.RemoveAll(Function(s) s._deleted)
        End Sub

        Public ReadOnly Property [Type] As PpSelectionType
            Get
                Prune()
                If _shapes.Count > 0 Then Return PpSelectionType.ppSelectionShapes
                If _slides.Count > 0 Then Return PpSelectionType.ppSelectionSlides
                Return PpSelectionType.ppSelectionNone
            End Get
        End Property

        Public ReadOnly Property ShapeRange As ShapeRange
            Get
                Prune()
                If _shapes.Count = 0 Then Throw Fail("Selection.ShapeRange : Invalid request.  Nothing appropriate is currently selected.")
                Return New ShapeRange(_shapes)
            End Get
        End Property

        Public ReadOnly Property SlideRange As SlideRange
            Get
                Prune()
                If _shapes.Count > 0 Then Return New SlideRange({_shapes(0).SlideOf()})
                If _slides.Count = 0 Then Throw Fail("Selection.SlideRange : Invalid request.  Nothing appropriate is currently selected.")
                Return New SlideRange(_slides.OrderBy(Function(s) s.SlideIndex))
            End Get
        End Property

        Public Sub Unselect()
            _shapes.Clear()
            _slides.Clear()
        End Sub
    End Class

#End Region

#Region "Slides"

    Public Class Slides
        Inherits COMList(Of Slide)

        Private ReadOnly _pres As Presentation

        Friend Sub New(pres As Presentation)
            _pres = pres
        End Sub

        ''' <summary>Adds a slide at Index (1 = first; past the end = last) with the given layout.</summary>
        Public Function AddSlide(Index As Integer, pCustomLayout As CustomLayout) As Slide
            Return Insert(New Slide(_pres, pCustomLayout), Index)
        End Function

        ''' <summary>Adds a slide with the first design's layout that matches Layout.</summary>
        Public Function Add(Index As Integer, Layout As PpSlideLayout) As Slide
            Dim position As Integer
            Select Case Layout
                Case PpSlideLayout.ppLayoutTitle : position = 1
                Case PpSlideLayout.ppLayoutSectionHeader : position = 3
                Case PpSlideLayout.ppLayoutComparison : position = 5
                Case PpSlideLayout.ppLayoutTitleOnly : position = 6
                Case PpSlideLayout.ppLayoutBlank : position = 7
                Case PpSlideLayout.ppLayoutContentWithCaption : position = 8
                Case PpSlideLayout.ppLayoutPictureWithCaption : position = 9
                ' Layouts with no case above, such as the two-content and vertical-text ones, get
                ' the second layout in this stub; PowerPoint picks the layout that matches the
                ' PpSlideLayout value.
                Case Else : position = 2
            End Select
            Dim layouts As CustomLayouts = _pres.SlideMaster.CustomLayouts
            Return AddSlide(Index, If(layouts.Count = 0, Nothing, layouts(Math.Min(position, layouts.Count))))
        End Function

        ''' <summary>All slides, one (index) or several (an array of indexes).</summary>
        Public Function Range(Optional Index As Object = Nothing) As SlideRange
            If Index Is Nothing Then Return New SlideRange(Items)
            If TypeOf Index Is Array Then Return New SlideRange(From i As Object In DirectCast(Index, Array) Select Item(i))
            Return New SlideRange({Item(Index)})
        End Function

        ''' <summary>Pastes the slides on the clipboard before slide Index (after the last slide when omitted).</summary>
        Public Function Paste(Optional Index As Integer = -1) As SlideRange
            Dim pasted As New List(Of Slide)
            For Each kept As Slide In Files.TakeSlides()
                Dim layout As CustomLayout = kept._layout
                If kept._pres IsNot _pres OrElse (layout IsNot Nothing AndAlso Not _pres.Designs.Items.Contains(layout._design)) Then
                    Dim layouts As CustomLayouts = _pres.SlideMaster.CustomLayouts
                    layout = If(layouts.Count = 0, Nothing, layouts(Math.Max(1, Math.Min(If(kept._layout Is Nothing, 1, kept._layout.Index), layouts.Count))))
                End If
                Dim copy As Slide = Cloner.Copy(kept, kept._pres, _pres, kept._layout, layout)
                copy._id = _pres.NextSlideId()
                pasted.Add(Insert(copy, If(Index < 1, -1, Index + pasted.Count)))
            Next
            Return New SlideRange(pasted)
        End Function

        Friend Function Insert(slide As Slide, index As Integer) As Slide
            If index < 1 OrElse index > Items.Count Then Items.Add(slide) Else Items.Insert(index - 1, slide)
            Return slide
        End Function
    End Class

    Public Class SlideRange
        Inherits COMList(Of Slide)

        Friend Sub New(slides As IEnumerable(Of Slide))
            Items.AddRange(slides)
        End Sub

        Public Sub [Select]()
            For i As Integer = 0 To Items.Count - 1
                Items(i).Select(i = 0)
            Next
        End Sub
    End Class

    Public Class Slide
        Inherits COMObject

        Friend _pres As Presentation
        Friend _layout As CustomLayout
        Friend _id As Integer
        Friend _deleted As Boolean
        Friend _lastShapeId As Integer = 1

        Friend Sub New(pres As Presentation, layout As CustomLayout)
            _pres = pres
            _layout = layout
            _id = pres.NextSlideId()
            Shapes = New Shapes(Me)
            TimeLine = New TimeLine(Me)
            ThemeColorScheme = If(layout Is Nothing, New ThemeColorScheme(), Cloner.Copy(layout.Design.SlideMaster.Theme.ThemeColorScheme))
        End Sub

        Public ReadOnly Property Shapes As Shapes
        Public ReadOnly Property TimeLine As TimeLine
        Public ReadOnly Property ThemeColorScheme As ThemeColorScheme
        Public ReadOnly Property SlideShowTransition As New SlideShowTransition()
        Public ReadOnly Property Tags As New Tags()

        Public Property CustomLayout As CustomLayout
            Get
                Return _layout
            End Get
            Set(value As CustomLayout)
                _layout = value
            End Set
        End Property

        Public ReadOnly Property Design As Design
            Get
                Return _layout?.Design
            End Get
        End Property

        Public ReadOnly Property SlideID As Integer
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property SlideIndex As Integer
            Get
                If _deleted Then Throw Fail("Slide.SlideIndex : Object does not exist.")
                Return _pres.Slides.Items.IndexOf(Me) + 1
            End Get
        End Property

        Public ReadOnly Property SlideNumber As Integer
            Get
                ' SlideNumber always equals SlideIndex here; in PowerPoint it is offset by the
                ' page setup's first slide number, which this PageSetup does not have.
                Return SlideIndex
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return _pres
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return _pres._app
            End Get
        End Property

        Friend Function NextShapeId() As Integer
            _lastShapeId += 1
            Return _lastShapeId
        End Function

        ''' <summary>The window that shows this slide's presentation: the active one if it does, else its first.</summary>
        Friend Function Window() As DocumentWindow
            Dim active As DocumentWindow = _pres._app._activeWindow
            If active IsNot Nothing AndAlso active.Presentation Is _pres Then Return active
            Return _pres.Windows.Items.FirstOrDefault()
        End Function

        ''' <summary>Selects the slide (added to the selected slides when Replace is False).</summary>
        Public Sub [Select](Optional Replace As Boolean = True)
            If _deleted Then Throw Fail("Slide.Select : Object does not exist.")
            Dim wn As DocumentWindow = Window()
            If wn Is Nothing Then Throw Fail("Slide.Select : Invalid request.  The window must be in a view that shows slides.")
            If Replace Then wn.Selection._slides.Clear()
            wn.Selection._shapes.Clear()
            If Not wn.Selection._slides.Contains(Me) Then wn.Selection._slides.Add(Me)
            wn.View._slide = Me
        End Sub

        ''' <summary>Puts the slide on the clipboard as a slide package that Slides.Paste reads back.</summary>
        Public Sub Copy()
            If _deleted Then Throw Fail("Slide.Copy : Object does not exist.")
            Files.PutSlides(Me)
        End Sub

        Public Sub Delete()
            If _deleted Then Throw Fail("Slide.Delete : Object does not exist.")
            _pres.Slides.Items.Remove(Me)
            _deleted = True
        End Sub

        ''' <summary>Writes a blank image of the slide; the height follows the slide's proportions when only the width is given.</summary>
        Public Sub Export(FileName As String, FilterName As String, Optional ScaleWidth As Integer = 0, Optional ScaleHeight As Integer = 0)
            Dim page As PageSetup = _pres.PageSetup
            Dim w As Integer = If(ScaleWidth > 0, ScaleWidth, Pixels(page.SlideWidth))
            Dim h As Integer = If(ScaleHeight > 0, ScaleHeight, If(ScaleWidth > 0, CInt(Math.Round(ScaleWidth * page.SlideHeight / page.SlideWidth)), Pixels(page.SlideHeight)))
            Files.WriteImage(FileName, FilterName, w, h)
        End Sub
    End Class

    Public Class SlideShowTransition
        Inherits COMObject

        Public Property EntryEffect As PpEntryEffect = PpEntryEffect.ppEffectNone
        Public Property Duration As Single
        Public Property Hidden As MsoTriState = MsoTriState.msoFalse
    End Class

    ''' <summary>Named text values; names are kept in upper case, as PowerPoint does, and a missing name reads as "".</summary>
    Public Class Tags
        Inherits COMObject

        Friend _names As New List(Of String)
        Friend _values As New List(Of String)

        Default Public ReadOnly Property Item(Name As String) As String
            Get
                Dim i As Integer = _names.IndexOf(UCase(Name))
                Return If(i < 0, "", _values(i))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _names.Count
            End Get
        End Property

        Public Sub Add(Name As String, Value As String)
            Dim i As Integer = _names.IndexOf(UCase(Name))
            If i < 0 Then
                _names.Add(UCase(Name))
                _values.Add(Value)
            Else
                _values(i) = Value
            End If
        End Sub

        Public Sub Delete(Name As String)
            Dim i As Integer = _names.IndexOf(UCase(Name))
            If i >= 0 Then
                _names.RemoveAt(i)
                _values.RemoveAt(i)
            End If
        End Sub
    End Class

#End Region

#Region "Shapes"

    Public Class Shapes
        Inherits COMList(Of Shape)

        Private ReadOnly _slide As Slide

        Friend Sub New(slide As Slide)
            _slide = slide
        End Sub

        Friend Overrides Function Named(name As String) As Shape
            Return Items.FirstOrDefault(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public ReadOnly Property Parent As Object
            Get
                Return _slide
            End Get
        End Property

        Public Function AddShape(Type As MsoAutoShapeType, Left As Single, Top As Single, Width As Single, Height As Single) As Shape
            Return Place(New Shape(MsoShapeType.msoAutoShape, Type, Left, Top, Width, Height))
        End Function

        ''' <summary>Adds the picture at its own size (pixels at the file's resolution) unless Width and Height are given.</summary>
        Public Function AddPicture(FileName As String, LinkToFile As MsoTriState, SaveWithDocument As MsoTriState, Left As Single, Top As Single, Optional Width As Single = -1, Optional Height As Single = -1) As Shape
            ' LinkToFile and SaveWithDocument are ignored in this stub, and the picture is always
            ' kept in the presentation; PowerPoint fails when both are msoFalse.
            Dim w, h As Single
            Try
                Using img As Image = Image.FromFile(FileName)
                    w = CSng(img.Width * 72 / img.HorizontalResolution)
                    h = CSng(img.Height * 72 / img.VerticalResolution)
                End Using
            Catch ex As Exception
                Throw Fail("Shapes.AddPicture : The specified file wasn't found or isn't a picture: " & FileName)
            End Try
            Dim pic As New Shape(MsoShapeType.msoPicture, MsoAutoShapeType.msoShapeRectangle, Left, Top, If(Width < 0, w, Width), If(Height < 0, h, Height))
            pic._originalWidth = w
            pic._originalHeight = h
            pic.LockAspectRatio = MsoTriState.msoTrue
            Return Place(pic)
        End Function

        ''' <summary>All shapes, one (index or name) or several (an array of them).</summary>
        Public Function Range(Optional Index As Object = Nothing) As ShapeRange
            If Index Is Nothing Then Return New ShapeRange(Items)
            If TypeOf Index Is Array Then Return New ShapeRange(From i As Object In DirectCast(Index, Array) Select Item(i))
            Return New ShapeRange({Item(Index)})
        End Function

        ''' <summary>Adds copies of the shapes on the clipboard, on top, where they were copied from.</summary>
        Public Function Paste() As ShapeRange
            Return New ShapeRange(Files.TakeShapes().Select(Function(kept) Place(Cloner.Copy(kept))).ToList())
        End Function

        Friend Function Place(shape As Shape) As Shape
            shape.Attach(Me, _slide)
            If shape.Name Is Nothing Then shape.Name = shape.BaseName() & " " & (shape._id - 1)
            Items.Add(shape)
            Return shape
        End Function
    End Class

    Public Class GroupShapes
        Inherits COMList(Of Shape)

        Friend Overrides Function Named(name As String) As Shape
            Return Items.FirstOrDefault(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    Public Class ShapeRange
        Inherits COMList(Of Shape)

        Friend Sub New(shapes As IEnumerable(Of Shape))
            Items.AddRange(shapes)
        End Sub

        Friend Overrides Function Named(name As String) As Shape
            Return Items.FirstOrDefault(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public ReadOnly Property Parent As Object
            Get
                Return Items.FirstOrDefault()?._parent
            End Get
        End Property

        Public Sub Copy()
            Files.PutShapes(Items)
        End Sub

        Public Sub Delete()
            For Each s As Shape In Items
                s.Delete()
            Next
        End Sub

        Public Sub [Select](Optional Replace As MsoTriState = MsoTriState.msoTrue)
            For i As Integer = 0 To Items.Count - 1
                Items(i).Select(If(i = 0, Replace, MsoTriState.msoFalse))
            Next
        End Sub

        Private Function Bounds() As RectangleF
            Return Files.Bounds(Items)
        End Function

        Private Function Page() As RectangleF
            Dim setup As PageSetup = Items(0).SlideOf()._pres.PageSetup
            Return New RectangleF(0, 0, setup.SlideWidth, setup.SlideHeight)
        End Function

        ''' <summary>Aligns the shapes' edges or centres to the slide (RelativeTo True) or to the shapes' bounds.</summary>
        Public Sub Align(AlignCmd As MsoAlignCmd, RelativeTo As MsoTriState)
            Dim box As RectangleF = If(RelativeTo <> MsoTriState.msoFalse, Page(), Bounds())
            For Each s As Shape In Items
                Select Case AlignCmd
                    Case MsoAlignCmd.msoAlignLefts : s.Left = box.Left
                    Case MsoAlignCmd.msoAlignCenters : s.Left = box.Left + (box.Width - s.Width) / 2
                    Case MsoAlignCmd.msoAlignRights : s.Left = box.Right - s.Width
                    Case MsoAlignCmd.msoAlignTops : s.Top = box.Top
                    Case MsoAlignCmd.msoAlignMiddles : s.Top = box.Top + (box.Height - s.Height) / 2
                    Case MsoAlignCmd.msoAlignBottoms : s.Top = box.Bottom - s.Height
                End Select
            Next
        End Sub

        ''' <summary>Spaces the shapes evenly across the slide (RelativeTo True) or between the outermost shapes.</summary>
        Public Sub Distribute(DistributeCmd As MsoDistributeCmd, RelativeTo As MsoTriState)
            Dim across As Boolean = DistributeCmd = MsoDistributeCmd.msoDistributeHorizontally
            Dim box As RectangleF = If(RelativeTo <> MsoTriState.msoFalse, Page(), Bounds())
            Dim ordered As List(Of Shape) = Items.OrderBy(Function(s) If(across, s.Left, s.Top)).ToList()
            Dim total As Single = ordered.Sum(Function(s) If(across, s.Width, s.Height))
            Dim span As Single = If(across, box.Width, box.Height)
            Dim position As Single = If(across, box.Left, box.Top)
            Dim gap As Single
            If ordered.Count > 1 Then
                gap = (span - total) / (ordered.Count - 1)
            Else
                position += (span - total) / 2
            End If
            For Each s As Shape In ordered
                If across Then s.Left = position Else s.Top = position
                position += If(across, s.Width, s.Height) + gap
            Next
        End Sub

        ''' <summary>
        ''' Replaces the shapes by one freeform with the primary shape's formatting, covering their union
        ''' (the primary's area for Subtract, the common area for Intersect; nothing is left when there is none).
        ''' </summary>
        Public Sub MergeShapes(MergeCmd As MsoMergeCmd, Optional PrimaryShape As Shape = Nothing)
            If Items.Count < 2 Then Throw Fail("ShapeRange.MergeShapes : Invalid request.  Select at least two shapes.")
            Dim primary As Shape = If(PrimaryShape, Items(0))
            Dim shapes As Shapes = TryCast(primary._owner, Shapes)
            If shapes Is Nothing Then Throw Fail("ShapeRange.MergeShapes : Invalid request.")
            Dim box As RectangleF = Bounds()
            ' Only rectangles are computed here. Union, Combine and Fragment all take the bounds
            ' of every shape, and Subtract takes the primary's bounds, so the result is always a
            ' single freeform the size of a box. PowerPoint merges the actual outlines, and
            ' Fragment leaves several shapes.
            Select Case MergeCmd
                Case MsoMergeCmd.msoMergeSubtract
                    box = Files.Bounds({primary})
                Case MsoMergeCmd.msoMergeIntersect
                    For Each s As Shape In Items
                        box.Intersect(Files.Bounds({s}))
                    Next
            End Select
            Dim merged As Shape = Cloner.Copy(primary, primary._owner, Nothing, primary._parent, Nothing)
            Delete()
            If box.Width <= 0 OrElse box.Height <= 0 Then Return
            merged._type = MsoShapeType.msoFreeform
            merged._autoType = MsoAutoShapeType.msoShapeNotPrimitive
            merged.Name = Nothing
            merged._table = Nothing
            merged._group = Nothing
            merged.Adjustments.Values.Clear()
            merged.Rotation = 0
            merged.Left = box.Left
            merged.Top = box.Top
            merged._width = box.Width
            merged._height = box.Height
            shapes.Place(merged)
        End Sub

        ''' <summary>Groups the shapes into one group shape on top of their slide.</summary>
        Public Function Group() As Shape
            Dim shapes As Shapes = TryCast(Items.FirstOrDefault()?._owner, Shapes)
            If Items.Count < 2 OrElse shapes Is Nothing Then Throw Fail("ShapeRange.Group : Invalid request.  Select at least two shapes on a slide.")
            Dim box As RectangleF = Bounds()
            Dim g As New Shape(MsoShapeType.msoGroup, MsoAutoShapeType.msoShapeMixed, box.Left, box.Top, box.Width, box.Height)
            g._group = New GroupShapes()
            For Each s As Shape In Items.OrderBy(Function(x) x.ZOrderPosition).ToList()
                shapes.Items.Remove(s)
                s._owner = g._group
                g._group.Items.Add(s)
            Next
            Return shapes.Place(g)
        End Function
    End Class

    Public Class Shape
        Inherits COMObject

        Friend _owner As COMList(Of Shape)
        Friend _parent As Object
        Friend _deleted As Boolean
        Friend _type As MsoShapeType
        Friend _autoType As MsoAutoShapeType
        Friend _id As Integer
        Friend _width, _height As Single
        Friend _originalWidth, _originalHeight As Single
        Friend _table As Table
        Friend _group As GroupShapes
        Friend _chart As Chart
        Friend _smartArt As SmartArt

        Friend Sub New(type As MsoShapeType, autoType As MsoAutoShapeType, left As Single, top As Single, width As Single, height As Single)
            _type = type
            _autoType = autoType
            Me.Left = left
            Me.Top = top
            _width = width
            _height = height
            Dim solid As Boolean = type = MsoShapeType.msoAutoShape OrElse type = MsoShapeType.msoFreeform
            Fill = New FillFormat(solid)
            Line = New LineFormat(solid)
            TextFrame = New TextFrame(Me)
            TextFrame2 = New TextFrame2(Me, TextFrame.TextRange)
            If solid Then TextFrame.TextRange.Font.Color.RGB = &HFFFFFF
            PictureFormat = New PictureFormat(Me)
            Adjustments = New Adjustments(autoType)
        End Sub

        Public ReadOnly Property Fill As FillFormat
        Public ReadOnly Property Line As LineFormat
        Public ReadOnly Property TextFrame As TextFrame
        Public ReadOnly Property TextFrame2 As TextFrame2
        Public ReadOnly Property PictureFormat As PictureFormat
        Public ReadOnly Property Adjustments As Adjustments
        Public ReadOnly Property Shadow As New ShadowFormat()
        Public ReadOnly Property Glow As New GlowFormat()
        Public ReadOnly Property Reflection As New ReflectionFormat()
        Public ReadOnly Property SoftEdge As New SoftEdgeFormat()
        Public ReadOnly Property ThreeD As New ThreeDFormat()
        Public ReadOnly Property Tags As New Tags()
        Public Property Left As Single
        Public Property Top As Single
        Public Property Name As String
        Public Property Rotation As Single
        Public Property LockAspectRatio As MsoTriState = MsoTriState.msoFalse
        Public ReadOnly Property Connector As MsoTriState = MsoTriState.msoFalse

        ''' <summary>With the aspect ratio locked, the height follows.</summary>
        Public Property Width As Single
            Get
                Return _width
            End Get
            Set(value As Single)
                If LockAspectRatio <> MsoTriState.msoFalse AndAlso _width > 0 Then _height = _height * value / _width
                _width = value
            End Set
        End Property

        ''' <summary>With the aspect ratio locked, the width follows.</summary>
        Public Property Height As Single
            Get
                Return _height
            End Get
            Set(value As Single)
                If LockAspectRatio <> MsoTriState.msoFalse AndAlso _height > 0 Then _width = _width * value / _height
                _height = value
            End Set
        End Property

        Public ReadOnly Property Id As Integer
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property [Type] As MsoShapeType
            Get
                Return _type
            End Get
        End Property

        Public Property AutoShapeType As MsoAutoShapeType
            Get
                Return _autoType
            End Get
            Set(value As MsoAutoShapeType)
                _autoType = value
                Adjustments.Values.Clear()
                Adjustments.Values.AddRange(Adjustments.Defaults(value))
            End Set
        End Property

        ''' <summary>The slide the shape is on.</summary>
        Public ReadOnly Property Parent As Object
            Get
                Return _parent
            End Get
        End Property

        ''' <summary>1 is the back; the highest is the front.</summary>
        Public ReadOnly Property ZOrderPosition As Integer
            Get
                Return If(_owner Is Nothing, 0, _owner.Items.IndexOf(Me) + 1)
            End Get
        End Property

        Public ReadOnly Property HasTextFrame As MsoTriState
            Get
                Select Case _type
                    Case MsoShapeType.msoAutoShape, MsoShapeType.msoTextBox, MsoShapeType.msoFreeform, MsoShapeType.msoPlaceholder
                        Return MsoTriState.msoTrue
                    Case Else
                        Return MsoTriState.msoFalse
                End Select
            End Get
        End Property

        Public ReadOnly Property Table As Table
            Get
                If _table Is Nothing Then Throw Fail("Shape.Table : This member can only be accessed for a table.")
                Return _table
            End Get
        End Property

        Public ReadOnly Property GroupItems As GroupShapes
            Get
                If _group Is Nothing Then Throw Fail("Shape.GroupItems : This member can only be accessed for a group.")
                Return _group
            End Get
        End Property

        Public ReadOnly Property Chart As Chart
            Get
                If _chart Is Nothing Then Throw Fail("Shape.Chart : This member can only be accessed for a chart.")
                Return _chart
            End Get
        End Property

        Public ReadOnly Property SmartArt As SmartArt
            Get
                If _smartArt Is Nothing Then Throw Fail("Shape.SmartArt : This member can only be accessed for a SmartArt.")
                Return _smartArt
            End Get
        End Property

        Friend Function SlideOf() As Slide
            Return TryCast(_parent, Slide)
        End Function

        Friend Function BaseName() As String
            Select Case _type
                Case MsoShapeType.msoAutoShape
                    Return [Enum].GetName(GetType(MsoAutoShapeType), _autoType).Replace("msoShape", "")
                Case MsoShapeType.msoTextBox : Return "TextBox"
                Case MsoShapeType.msoPicture : Return "Picture"
                Case MsoShapeType.msoTable : Return "Table"
                Case MsoShapeType.msoGroup : Return "Group"
                Case MsoShapeType.msoFreeform : Return "Freeform"
                Case Else : Return "Shape"
            End Select
        End Function

        ''' <summary>Puts the shape (and what it holds) on a slide with new ids.</summary>
        Friend Sub Attach(owner As COMList(Of Shape), slide As Slide)
            _owner = owner
            _parent = slide
            _deleted = False
            _id = slide.NextShapeId()
            Dim inner As New List(Of Shape)
            If _group IsNot Nothing Then inner.AddRange(_group.Items)
            If _table IsNot Nothing Then inner.AddRange(From r In _table.Rows.Items From c In r.Cells.Items Select c.Shape)
            For Each s As Shape In inner
                s.Attach(s._owner, slide)
            Next
        End Sub

        Private Sub CheckAlive(member As String)
            If _deleted Then Throw Fail("Shape." & member & " : Object does not exist.")
        End Sub

        ''' <summary>Selects the shape (added to the selection when Replace is False) and shows its slide.</summary>
        Public Sub [Select](Optional Replace As MsoTriState = MsoTriState.msoTrue)
            CheckAlive("Select")
            Dim slide As Slide = SlideOf()
            Dim wn As DocumentWindow = slide?.Window()
            If wn Is Nothing Then Throw Fail("Shape.Select : Invalid request.  To select a shape, its view must be active.")
            Dim sel As Selection = wn.Selection
            If Replace <> MsoTriState.msoFalse OrElse sel._shapes.Any(Function(s) s.SlideOf() IsNot slide) Then sel._shapes.Clear()
            sel._slides.Clear()
            If Not sel._shapes.Contains(Me) Then sel._shapes.Add(Me)
            wn.View._slide = slide
        End Sub

        Public Sub Copy()
            CheckAlive("Copy")
            Files.PutShapes({Me})
        End Sub

        ''' <summary>Removes the shape from its slide, with its animation effects.</summary>
        Public Sub Delete()
            CheckAlive("Delete")
            _owner?.Items.Remove(Me)
            _deleted = True
            SlideOf()?.TimeLine.Forget(Me)
        End Sub

        ''' <summary>A copy on top, in the same place.</summary>
        Public Function Duplicate() As ShapeRange
            CheckAlive("Duplicate")
            ' The copy keeps the original's Left and Top in this stub; PowerPoint places a
            ' duplicate offset from the original.
            Dim copy As Shape = Cloner.Copy(Me, _owner, Nothing, _parent, Nothing)
            copy.Attach(_owner, SlideOf())
            _owner.Items.Add(copy)
            Return New ShapeRange({copy})
        End Function

        Public Sub ZOrder(ZOrderCmd As MsoZOrderCmd)
            CheckAlive("ZOrder")
            Dim list As List(Of Shape) = _owner.Items
            Dim i As Integer = list.IndexOf(Me)
            list.RemoveAt(i)
            Select Case ZOrderCmd
                Case MsoZOrderCmd.msoBringToFront : list.Add(Me)
                Case MsoZOrderCmd.msoSendToBack : list.Insert(0, Me)
                Case MsoZOrderCmd.msoBringForward : list.Insert(Math.Min(i + 1, list.Count), Me)
                Case MsoZOrderCmd.msoSendBackward : list.Insert(Math.Max(i - 1, 0), Me)
                Case Else : list.Insert(i, Me)
            End Select
        End Sub

        ''' <summary>Scales the height by Factor, of the picture's own (cropped) size when RelativeToOriginalSize is True.</summary>
        Public Sub ScaleHeight(Factor As Single, RelativeToOriginalSize As MsoTriState, Optional fScale As Integer = 0)
            ' In this stub, RelativeToOriginalSize on a shape with no picture size silently scales
            ' the current size, in both ScaleHeight and ScaleWidth. PowerPoint fails for shapes
            ' other than pictures and OLE objects. fScale is also ignored, so Top and Left never
            ' move, unlike PowerPoint's middle and bottom-right anchors.
            If RelativeToOriginalSize <> MsoTriState.msoFalse AndAlso _originalHeight > 0 Then
                _height = Factor * (_originalHeight - PictureFormat.CropTop - PictureFormat.CropBottom)
            Else
                _height *= Factor
            End If
        End Sub

        ''' <summary>Scales the width by Factor, of the picture's own (cropped) size when RelativeToOriginalSize is True.</summary>
        Public Sub ScaleWidth(Factor As Single, RelativeToOriginalSize As MsoTriState, Optional fScale As Integer = 0)
            If RelativeToOriginalSize <> MsoTriState.msoFalse AndAlso _originalWidth > 0 Then
                _width = Factor * (_originalWidth - PictureFormat.CropLeft - PictureFormat.CropRight)
            Else
                _width *= Factor
            End If
        End Sub

        ''' <summary>Only connectors have connections to reroute; no shape here is a connector.</summary>
        Public Sub RerouteConnections()
        End Sub
    End Class

    ''' <summary>A shape's adjustment handles; a new shape gets its type's defaults.</summary>
    Public Class Adjustments
        Inherits COMObject

        Friend Values As New List(Of Single)

        Friend Sub New(type As MsoAutoShapeType)
            Values.AddRange(Defaults(type))
        End Sub

        Friend Shared Function Defaults(type As MsoAutoShapeType) As Single()
            Select Case type
                Case MsoAutoShapeType.msoShapeRoundedRectangle : Return {0.16667F}
                Case MsoAutoShapeType.msoShapeParallelogram, MsoAutoShapeType.msoShapeTrapezoid, MsoAutoShapeType.msoShapeHexagon, MsoAutoShapeType.msoShapeCross : Return {0.25F}
                Case MsoAutoShapeType.msoShapeOctagon : Return {0.29289F}
                Case MsoAutoShapeType.msoShapeIsoscelesTriangle : Return {0.5F}
                Case MsoAutoShapeType.msoShapeRightArrow : Return {0.5F, 0.5F}
                Case MsoAutoShapeType.msoShapeArc : Return {-90.0F, 0.0F}
                Case MsoAutoShapeType.msoShapeBlockArc : Return {180.0F, 0.0F, 0.25F}
                Case MsoAutoShapeType.msoShapePie : Return {0.0F, -90.0F}
                Case MsoAutoShapeType.msoShapeChord : Return {45.0F, -90.0F}
                Case MsoAutoShapeType.msoShapeCircularArrow : Return {0.125F, 11.25F, 180.0F, 180.0F, 0.125F}
                Case Else : Return {}
            End Select
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Values.Count
            End Get
        End Property

        Default Public Property Item(Index As Integer) As Single
            Get
                If Index < 1 OrElse Index > Values.Count Then Throw Fail("Adjustments.Item : Index out of range.")
                Return Values(Index - 1)
            End Get
            Set(value As Single)
                If Index < 1 OrElse Index > Values.Count Then Throw Fail("Adjustments.Item : Index out of range.")
                Values(Index - 1) = value
            End Set
        End Property
    End Class

#End Region

#Region "Formats and text"

    Public Class FillFormat
        Inherits COMObject

        Friend _type As MsoFillType = MsoFillType.msoFillSolid

        Friend Sub New(visible As Boolean)
            Me.Visible = If(visible, MsoTriState.msoTrue, MsoTriState.msoFalse)
        End Sub

        Public ReadOnly Property ForeColor As New ColorFormat(&HC47244)
        Public ReadOnly Property BackColor As New ColorFormat(&HFFFFFF)
        Public Property Transparency As Single
        Public Property Visible As MsoTriState

        Public ReadOnly Property [Type] As MsoFillType
            Get
                Return _type
            End Get
        End Property

        Public Sub Solid()
            _type = MsoFillType.msoFillSolid
            Visible = MsoTriState.msoTrue
        End Sub
    End Class

    Public Class LineFormat
        Inherits COMObject

        Friend Sub New(visible As Boolean)
            Me.Visible = If(visible, MsoTriState.msoTrue, MsoTriState.msoFalse)
        End Sub

        Public ReadOnly Property ForeColor As New ColorFormat(&H8F522F)
        Public Property Transparency As Single
        Public Property Weight As Single = 1
        Public Property Visible As MsoTriState
    End Class

    Public Class ShadowFormat
        Inherits COMObject

        Public ReadOnly Property ForeColor As New ColorFormat(&H0)
        Public Property Blur As Single
        Public Property OffsetX As Single
        Public Property OffsetY As Single
        Public Property Size As Single = 100
        Public Property Transparency As Single
        Public Property Visible As MsoTriState = MsoTriState.msoFalse
    End Class

    Public Class ThreeDFormat
        Inherits COMObject

        Public ReadOnly Property ContourColor As New ColorFormat(&H0)
        Public ReadOnly Property ExtrusionColor As New ColorFormat(&H0)
        Public Property BevelBottomDepth As Single
        Public Property BevelBottomInset As Single
        Public Property BevelTopDepth As Single
        Public Property BevelTopInset As Single
        Public Property ContourWidth As Single
        Public Property Depth As Single
        Public Property ExtrusionColorType As MsoExtrusionColorType = MsoExtrusionColorType.msoExtrusionColorAutomatic
        Public Property FieldOfView As Single
        Public Property LightAngle As Single
        Public Property RotationX As Single
        Public Property RotationY As Single
        Public Property RotationZ As Single
        Public Property Z As Single
        Public Property Visible As MsoTriState = MsoTriState.msoFalse
    End Class

    ''' <summary>A picture's crop, in points of its own size; cropping shrinks or grows the shape by the scaled amount.</summary>
    Public Class PictureFormat
        Inherits COMObject

        Private ReadOnly _shape As Shape
        Private _cropLeft, _cropTop, _cropRight, _cropBottom As Single

        Friend Sub New(shape As Shape)
            _shape = shape
        End Sub

        Private Sub Crop(ByRef side As Single, value As Single, vertical As Boolean)
            Dim s As Shape = _shape
            Dim shown As Single = If(vertical, s._originalHeight - _cropTop - _cropBottom, s._originalWidth - _cropLeft - _cropRight)
            If shown > 0 Then
                If vertical Then s._height -= (value - side) * s._height / shown Else s._width -= (value - side) * s._width / shown
            End If
            side = value
        End Sub

        Public Property CropLeft As Single
            Get
                Return _cropLeft
            End Get
            Set(value As Single)
                Crop(_cropLeft, value, False)
            End Set
        End Property

        Public Property CropRight As Single
            Get
                Return _cropRight
            End Get
            Set(value As Single)
                Crop(_cropRight, value, False)
            End Set
        End Property

        Public Property CropTop As Single
            Get
                Return _cropTop
            End Get
            Set(value As Single)
                Crop(_cropTop, value, True)
            End Set
        End Property

        Public Property CropBottom As Single
            Get
                Return _cropBottom
            End Get
            Set(value As Single)
                Crop(_cropBottom, value, True)
            End Set
        End Property
    End Class

    Public Class TextFrame
        Inherits COMObject

        Private ReadOnly _parent As Object

        Friend Sub New(parent As Object)
            _parent = parent
        End Sub

        Public ReadOnly Property TextRange As New TextRange()

        Public ReadOnly Property Parent As Object
            Get
                Return _parent
            End Get
        End Property
    End Class

    Public Class TextRange
        Inherits COMObject

        Public Property Text As String = ""
        Public ReadOnly Property Font As New Font()
        Public ReadOnly Property ParagraphFormat As New ParagraphFormat()
    End Class

    ''' <summary>A text's font. Name is the Latin (ASCII) font.</summary>
    Public Class Font
        Inherits COMObject

        Public ReadOnly Property Color As New ColorFormat(&H0)
        Public Property Size As Single = 18
        Public Property NameAscii As String = "Calibri"
        Public Property NameOther As String = "Calibri"
        Public Property NameFarEast As String = ""
        Public Property NameComplexScript As String = ""

        Public Property Name As String
            Get
                Return NameAscii
            End Get
            Set(value As String)
                NameAscii = value
            End Set
        End Property
    End Class

    Public Class ParagraphFormat
        Inherits COMObject

        Public Property LineRuleWithin As MsoTriState = MsoTriState.msoTrue
        Public Property SpaceWithin As Single = 1
        Public Property SpaceBefore As Single
        Public Property SpaceAfter As Single
    End Class

    Public Class Table
        Inherits COMObject

        Public ReadOnly Property Rows As New Rows()
    End Class

    Public Class Rows
        Inherits COMList(Of Row)
    End Class

    Public Class Row
        Inherits COMObject

        Public ReadOnly Property Cells As New CellRange()
    End Class

    Public Class CellRange
        Inherits COMList(Of Cell)
    End Class

    Public Class Cell
        Inherits COMObject

        Public ReadOnly Property Shape As New Shape(MsoShapeType.msoAutoShape, MsoAutoShapeType.msoShapeRectangle, 0, 0, 0, 0)
    End Class

    Public Class Chart
        Inherits COMObject

        Public ReadOnly Property ChartArea As New ChartArea()
    End Class

    Public Class ChartArea
        Inherits COMObject

        Public ReadOnly Property Format As New ChartFormat()
    End Class

    Public Class ChartFormat
        Inherits COMObject

        Public ReadOnly Property TextFrame2 As TextFrame2

        Friend Sub New()
            TextFrame2 = New TextFrame2(Me, New TextRange())
        End Sub
    End Class

#End Region

#Region "Animation"

    Public Class TimeLine
        Inherits COMObject

        Private ReadOnly _slide As Slide

        Friend Sub New(slide As Slide)
            _slide = slide
        End Sub

        Public ReadOnly Property MainSequence As New Sequence()
        Public ReadOnly Property InteractiveSequences As New Sequences()

        Public ReadOnly Property Parent As Object
            Get
                Return _slide
            End Get
        End Property

        ''' <summary>Drops the effects of a deleted shape.</summary>
        Friend Sub Forget(shape As Shape)
            MainSequence.Items.RemoveAll(Function(e) e._shape Is shape)
            For Each seq As Sequence In InteractiveSequences.Items
                seq.Items.RemoveAll(Function(e) e._shape Is shape)
            Next
        End Sub
    End Class

    Public Class Sequences
        Inherits COMList(Of Sequence)

        Public Function Add(Optional Index As Integer = -1) As Sequence
            Dim seq As New Sequence()
            If Index < 1 OrElse Index > Items.Count Then Items.Add(seq) Else Items.Insert(Index - 1, seq)
            Return seq
        End Function
    End Class

    Public Class Sequence
        Inherits COMList(Of Effect)

        ''' <summary>Adds an effect at Index (the end when omitted) with the effect's default timing and behaviour.</summary>
        Public Function AddEffect(Shape As Shape, effectId As MsoAnimEffect, Optional Level As Integer = 0, Optional trigger As MsoAnimTriggerType = MsoAnimTriggerType.msoAnimTriggerOnPageClick, Optional Index As Integer = -1) As Effect
            ' Level is ignored in this stub; PowerPoint uses it to animate a shape's text by
            ' paragraph level.
            Dim eff As New Effect(Me, Shape, effectId, trigger)
            If Index < 1 OrElse Index > Items.Count Then Items.Add(eff) Else Items.Insert(Index - 1, eff)
            Return eff
        End Function
    End Class

    Public Class Effect
        Inherits COMObject

        Friend _sequence As Sequence
        Friend _shape As Shape

        Friend Sub New(sequence As Sequence, shape As Shape, type As MsoAnimEffect, trigger As MsoAnimTriggerType)
            _sequence = sequence
            _shape = shape
            EffectType = type
            Dim duration As Single = 0.5F
            Dim behavior As New AnimationBehavior()
            Select Case type
                Case MsoAnimEffect.msoAnimEffectAppear
                    duration = 0.001F
                    behavior.Type = MsoAnimType.msoAnimTypeSet
                Case MsoAnimEffect.msoAnimEffectFade
                    behavior.Type = MsoAnimType.msoAnimTypeFilter
                Case MsoAnimEffect.msoAnimEffectPathRight
                    duration = 2
                    behavior.Type = MsoAnimType.msoAnimTypeMotion
                    behavior.MotionEffect = New MotionEffect() With {.Path = "M 0 0 L 0.25 0 E"}
                Case MsoAnimEffect.msoAnimEffectGrowShrink
                    duration = 2
                    behavior.Type = MsoAnimType.msoAnimTypeScale
                    behavior.ScaleEffect = New ScaleEffect() With {.ByX = 150, .ByY = 150}
                    EffectParameters.Size = 150
                Case MsoAnimEffect.msoAnimEffectSpin
                    duration = 2
                    behavior.Type = MsoAnimType.msoAnimTypeRotation
                    behavior.RotationEffect = New RotationEffect() With {.By = 360}
                Case Else
                    behavior.Type = MsoAnimType.msoAnimTypeProperty
            End Select
            Timing = New Timing() With {.Duration = duration, .TriggerType = trigger}
            behavior.Timing.Duration = duration
            Behaviors.Items.Add(behavior)
        End Sub

        Public ReadOnly Property EffectType As MsoAnimEffect
        Public ReadOnly Property Timing As Timing
        Public ReadOnly Property Behaviors As New AnimationBehaviors()
        Public ReadOnly Property EffectParameters As New EffectParameters()
        Public Property [Exit] As MsoTriState = MsoTriState.msoFalse

        Public ReadOnly Property Shape As Shape
            Get
                Return _shape
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return _sequence.Items.IndexOf(Me) + 1
            End Get
        End Property

        Public Sub Delete()
            If Not _sequence.Items.Remove(Me) Then Throw Fail("Effect.Delete : Object does not exist.")
        End Sub
    End Class

    Public Class Timing
        Inherits COMObject

        Public Property Duration As Single
        Public Property TriggerDelayTime As Single
        Public Property Accelerate As Single
        Public Property Decelerate As Single
        Public Property RepeatCount As Single = 1
        Public Property TriggerType As MsoAnimTriggerType = MsoAnimTriggerType.msoAnimTriggerOnPageClick
    End Class

    Public Class EffectParameters
        Inherits COMObject

        Public Property Size As Single
    End Class

    Public Class AnimationBehaviors
        Inherits COMList(Of AnimationBehavior)
    End Class

    ''' <summary>One behaviour of an effect; only the part that matches its Type is set.</summary>
    Public Class AnimationBehavior
        Inherits COMObject

        Public Property [Type] As MsoAnimType
        Public ReadOnly Property Timing As New Timing()
        Public Property MotionEffect As MotionEffect
        Public Property ScaleEffect As ScaleEffect
        Public Property RotationEffect As RotationEffect
    End Class

    Public Class MotionEffect
        Inherits COMObject

        Public Property Path As String
    End Class

    Public Class ScaleEffect
        Inherits COMObject

        Public Property ByX As Single
        Public Property ByY As Single
        Public Property FromX As Single
        Public Property FromY As Single
        Public Property ToX As Single
        Public Property ToY As Single
    End Class

    Public Class RotationEffect
        Inherits COMObject

        Public Property By As Single
        Public Property [From] As Single
        Public Property [To] As Single
    End Class

#End Region

End Namespace
