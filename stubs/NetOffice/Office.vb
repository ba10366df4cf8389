' Stand-in for PowerPoint behind NetOffice's API: the shared Office objects (ribbon, colours, themes, effects, text).
Imports System.Xml
Imports NetOffice.OfficeApi.Enums

Namespace NetOffice.OfficeApi

    ''' <summary>The ribbon handed to the add-in's onLoad callback. It records what it was told to invalidate ("" for all).</summary>
    Public Class IRibbonUI
        Inherits COMObject

        Public ReadOnly Property Invalidated As New List(Of String)

        ''' <summary>
        ''' Invalidate and InvalidateControl only append to Invalidated here, with "" standing for
        ''' the whole ribbon; the Office ribbon also calls the controls' callbacks again on its next
        ''' redraw, which never happens in this stub.
        ''' </summary>
        Public Sub Invalidate()
            Invalidated.Add("")
        End Sub

        Public Sub InvalidateControl(ControlID As String)
            Invalidated.Add(ControlID)
        End Sub
    End Class

    ''' <summary>The control a ribbon callback is called for.</summary>
    Public Class IRibbonControl
        Inherits COMObject

        Public Sub New(Optional id As String = "", Optional tag As String = "")
            Me.Id = id
            Me.Tag = tag
        End Sub

        Public Property Id As String
        Public Property Tag As String
    End Class

    Public Class LanguageSettings
        Inherits COMObject

        Private ReadOnly _ids As New Dictionary(Of MsoAppLanguageID, Integer)

        ''' <summary>The language of each part of Office; 1033 (English) unless set.</summary>
        Public Property LanguageID(id As MsoAppLanguageID) As Integer
            Get
                Dim value As Integer
                ' A part that was never set reads as 1033 in this stub, and the setter lets a host
                ' store any value; in Office, LanguageID is read-only and reports the language
                ' actually configured for that part.
                Return If(_ids.TryGetValue(id, value), value, 1033)
            End Get
            Set(value As Integer)
                _ids(id) = value
            End Set
        End Property
    End Class

    ''' <summary>A colour as an RGB value in Office's order (red + green * 256 + blue * 65536).</summary>
    Public Class ColorFormat
        Inherits COMObject

        Friend Sub New(rgb As Integer)
            Me.RGB = rgb
        End Sub

        Public Property RGB As Integer
    End Class

    Public Class ThemeColor
        Inherits COMObject

        Friend Sub New(rgb As Integer)
            Me.RGB = rgb
        End Sub

        Public Property RGB As Integer
    End Class

    Public Class ThemeColorScheme
        Inherits COMObject

        ' Office theme: dark 1, light 1, dark 2, light 2, accents 1 to 6, hyperlink, followed hyperlink (BGR order).
        Private ReadOnly _colors As New List(Of ThemeColor) From {
            New ThemeColor(&H0), New ThemeColor(&HFFFFFF), New ThemeColor(&H6A5444), New ThemeColor(&HE7E6E7),
            New ThemeColor(&HC47244), New ThemeColor(&H317DED), New ThemeColor(&HA5A5A5), New ThemeColor(&HC0FF),
            New ThemeColor(&HD59B5B), New ThemeColor(&H47AD70), New ThemeColor(&HC16305), New ThemeColor(&H724F95)}

        Public ReadOnly Property Colors(ThemeColorSchemeIndex As MsoThemeColorSchemeIndex) As ThemeColor
            Get
                If ThemeColorSchemeIndex < 1 OrElse ThemeColorSchemeIndex > _colors.Count Then Throw Fail("The index into the specified collection is out of bounds.")
                Return _colors(ThemeColorSchemeIndex - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _colors.Count
            End Get
        End Property
    End Class

    Public Class OfficeTheme
        Inherits COMObject

        Public ReadOnly Property ThemeColorScheme As New ThemeColorScheme()
        Public ReadOnly Property ThemeFontScheme As New ThemeFontScheme()
    End Class

    Public Class ThemeFont
        Inherits COMObject

        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        Public Property Name As String
    End Class

    ''' <summary>The fonts of one part (major or minor) of a theme, by language: Latin, complex script, East Asian.</summary>
    Public Class ThemeFonts
        Inherits COMObject

        Friend ReadOnly Fonts As New List(Of ThemeFont)

        Friend Sub New(latin As String)
            Fonts.AddRange({New ThemeFont(latin), New ThemeFont(""), New ThemeFont("")})
        End Sub

        Default Public ReadOnly Property Item(index As MsoFontLanguageIndex) As ThemeFont
            Get
                If index < 1 OrElse index > 3 Then Throw Fail("The index into the specified collection is out of bounds.")
                Return Fonts(index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Fonts.Count
            End Get
        End Property
    End Class

    ''' <summary>The theme's fonts; Save and Load write and read them as a DrawingML font scheme.</summary>
    Public Class ThemeFontScheme
        Inherits COMObject

        Private Const A As String = "http://schemas.openxmlformats.org/drawingml/2006/main"
        Private Shared ReadOnly Tags() As String = {"latin", "cs", "ea"}

        Public ReadOnly Property MajorFont As New ThemeFonts("Calibri Light")
        Public ReadOnly Property MinorFont As New ThemeFonts("Calibri")

        Public Sub Save(FileName As String)
            Dim doc As New XmlDocument()
            Dim root As XmlElement = doc.CreateElement("a", "fontScheme", A)
            root.SetAttribute("name", "Office")
            doc.AppendChild(root)
            For Each part In {("majorFont", MajorFont), ("minorFont", MinorFont)}
                Dim node As XmlElement = doc.CreateElement("a", part.Item1, A)
                For i As Integer = 0 To 2
                    Dim font As XmlElement = doc.CreateElement("a", Tags(i), A)
                    font.SetAttribute("typeface", part.Item2.Fonts(i).Name)
                    node.AppendChild(font)
                Next
                root.AppendChild(node)
            Next
            doc.Save(FileName)
        End Sub

        Public Sub Load(FileName As String)
            Dim doc As New XmlDocument() With {.XmlResolver = Nothing}
            doc.Load(FileName)
            Dim ns As New XmlNamespaceManager(doc.NameTable)
            ns.AddNamespace("a", A)
            For Each part In {("majorFont", MajorFont), ("minorFont", MinorFont)}
                For i As Integer = 0 To 2
                    Dim font As XmlElement = TryCast(doc.SelectSingleNode("//a:" & part.Item1 & "/a:" & Tags(i), ns), XmlElement)
                    If font IsNot Nothing Then part.Item2.Fonts(i).Name = font.GetAttribute("typeface")
                Next
            Next
        End Sub
    End Class

    Public Class GlowFormat
        Inherits COMObject

        Public ReadOnly Property Color As New ColorFormat(&HC47244)
        Public Property Radius As Single
        Public Property Transparency As Single
    End Class

    Public Class ReflectionFormat
        Inherits COMObject

        Public Property Blur As Single
        Public Property Offset As Single
        Public Property Size As Single
        Public Property Transparency As Single
        Public Property [Type] As MsoReflectionType = MsoReflectionType.msoReflectionTypeNone
    End Class

    Public Class SoftEdgeFormat
        Inherits COMObject

        Public Property Radius As Single
        Public Property [Type] As MsoSoftEdgeType = MsoSoftEdgeType.msoSoftEdgeTypeNone
    End Class

    ''' <summary>The Office 2007+ view of a text frame; it reads and writes the same text as the PowerPoint one.</summary>
    Public Class TextFrame2
        Inherits COMObject

        Private ReadOnly _parent As Object

        Friend Sub New(parent As Object, text As PowerPointApi.TextRange)
            _parent = parent
            TextRange = New TextRange2(text)
        End Sub

        Public ReadOnly Property Parent As Object
            Get
                Return _parent
            End Get
        End Property

        Public ReadOnly Property TextRange As TextRange2
    End Class

    Public Class TextRange2
        Inherits COMObject

        Private ReadOnly _text As PowerPointApi.TextRange

        Friend Sub New(text As PowerPointApi.TextRange)
            _text = text
            Font = New Font2(text.Font)
        End Sub

        Public Property Text As String
            Get
                Return _text.Text
            End Get
            Set(value As String)
                _text.Text = value
            End Set
        End Property

        Public ReadOnly Property Font As Font2
    End Class

    Public Class Font2
        Inherits COMObject

        Private ReadOnly _font As PowerPointApi.Font

        Friend Sub New(font As PowerPointApi.Font)
            _font = font
        End Sub

        Public Property Name As String
            Get
                Return _font.Name
            End Get
            Set(value As String)
                _font.Name = value
            End Set
        End Property

        Public Property NameAscii As String
            Get
                Return _font.NameAscii
            End Get
            Set(value As String)
                _font.NameAscii = value
            End Set
        End Property

        Public Property NameFarEast As String
            Get
                Return _font.NameFarEast
            End Get
            Set(value As String)
                _font.NameFarEast = value
            End Set
        End Property

        Public Property NameComplexScript As String
            Get
                Return _font.NameComplexScript
            End Get
            Set(value As String)
                _font.NameComplexScript = value
            End Set
        End Property

        Public Property NameOther As String
            Get
                Return _font.NameOther
            End Get
            Set(value As String)
                _font.NameOther = value
            End Set
        End Property

        Public Property Size As Single
            Get
                Return _font.Size
            End Get
            Set(value As Single)
                _font.Size = value
            End Set
        End Property
    End Class

    Public Class SmartArt
        Inherits COMObject

        Public ReadOnly Property AllNodes As New SmartArtNodes()
    End Class

    Public Class SmartArtNodes
        Inherits COMList(Of SmartArtNode)
    End Class

    Public Class SmartArtNode
        Inherits COMObject

        Public ReadOnly Property TextFrame2 As TextFrame2

        Friend Sub New()
            TextFrame2 = New TextFrame2(Me, New PowerPointApi.TextRange())
        End Sub
    End Class

End Namespace
