Imports System.Drawing
Imports System.Globalization
Imports System.Reflection
Imports System.Reflection.Metadata
Imports System.Reflection.PortableExecutable
Imports System.Xml
Imports System.Xml.Linq
Imports Res = Fenvolix.Tools.My.Resources.Resources

Public Class ResourcesTests
    ''' <summary>
    ''' The assembly that embeds the resources, the ribbon XML files and ThisAddIn;
    ''' PublicMethodsOfThisAddIn opens its file through Location.
    ''' </summary>
    Private Shared ReadOnly Asm As Assembly = GetType(Res).Assembly
    ''' <summary>
    ''' Manifest resource names of the two ribbon layouts; only the second is used for the satellite
    ''' label check.
    ''' </summary>
    Private Shared ReadOnly Ribbons As String() = {"Fenvolix.Tools.Ribbon07.xml", "Fenvolix.Tools.Ribbon10.xml"}

    <Fact>
    Public Sub EveryResourcePropertyHasAValue()
        ' Static properties are read with a Nothing target; each generated resource accessor is
        ' one of these.
        For Each p In GetType(Res).GetProperties(BindingFlags.Public Or BindingFlags.Static)
            ' ResourceManager and Culture are plumbing of the generated class, not resources, so
            ' they are skipped.
            If p.Name = "ResourceManager" OrElse p.Name = "Culture" Then Continue For
            Dim value As Object = p.GetValue(Nothing)
            ' A Nothing value matches neither String nor Bitmap and falls to the byte-array
            ' branch, where it fails; any other resource type fails there too.
            If TypeOf value Is String Then
                Assert.False(String.IsNullOrWhiteSpace(CStr(value)), p.Name)
            ElseIf TypeOf value Is Bitmap Then
                Assert.True(CType(value, Bitmap).Width > 0, p.Name)
            Else
                Assert.True(TypeOf value Is Byte() AndAlso CType(value, Byte()).Length > 0, p.Name)
            End If
        Next
    End Sub

    <Fact>
    Public Sub BundledUpdateFeedParsesAsCheckUpdateReadsIt()
        ' UpdateJson is a byte resource, so it is decoded as UTF-8 before parsing; New Version
        ' throws on a malformed string, failing the test by exception.
        Dim feed = Fenvolix.Tools.Update.FromJsonString(System.Text.Encoding.UTF8.GetString(Res.UpdateJson))
        Assert.NotNull(New Version(feed.Version))
        Assert.NotEmpty(feed.Detials)
    End Sub

    <Fact>
    Public Sub ColorSchemeTemplateHasANamedThemeWithTwelveColorNodes()
        ' PowerPointColorSchemes.DirectSave fills the template and FromXmlFile reads it back by node order.
        Dim doc As New XmlDocument()
        doc.LoadXml(Res.ColorSchemeXml)
        ' LastChild is the root element here because an XML declaration, if present, comes before
        ' it.
        Dim theme = doc.LastChild
        Assert.NotNull(theme.Attributes("name"))
        Assert.Equal(12, theme.ChildNodes.Count)
        For Each node As XmlNode In theme.ChildNodes
            ' Each colour node's first child must carry "val" as its last attribute; a child with
            ' no attributes makes the index -1 and the test throws.
            Assert.Equal("val", node.FirstChild.Attributes(node.FirstChild.Attributes.Count - 1).Name)
        Next
    End Sub

    <Fact>
    Public Sub RibbonCallbacksNameThisAddInMethodsAndLabelsAndImagesExist()
        ' Entries look like "OnLoad(IRibbonUI)Void", the same shape CallbackSignature appends to
        ' an attribute value.
        Dim methods = PublicMethodsOfThisAddIn()
        For Each name In Ribbons
            Dim doc = XDocument.Load(Asm.GetManifestResourceStream(name))
            For Each el In doc.Descendants()
                For Each a In el.Attributes()
                    ' Non-callback attributes such as id or image give Nothing and are not checked
                    ' against methods.
                    Dim signature = CallbackSignature(a.Name.LocalName, el.Name.LocalName)
                    ' For example onAction="Toggle" on a toggleButton requires
                    ' "Toggle(IRibbonControl,Boolean)Void" among the public methods.
                    If signature IsNot Nothing Then Assert.True(methods.Contains(a.Value & signature), name & ": " & a.Value & signature)
                Next
                ' GetObject gives Nothing for an unknown key, so a missing image name fails
                ' IsType.
                If el.Attribute("image") IsNot Nothing Then Assert.IsType(Of Bitmap)(Res.ResourceManager.GetObject(CStr(el.Attribute("image"))))
                Dim id = CStr(el.Attribute("id"))
                For Each tip In {"getLabel", "getScreentip", "getSupertip"}
                    ' For id "btnA": getLabel looks up "btnA", getScreentip "btnAScreenTip",
                    ' getSupertip "btnASuperTip", all in the invariant (neutral) resources.
                    Dim key = id & If(tip = "getLabel", "", If(tip = "getScreentip", "ScreenTip", "SuperTip"))
                    If el.Attribute(tip) IsNot Nothing Then Assert.False(String.IsNullOrEmpty(Res.ResourceManager.GetString(key, CultureInfo.InvariantCulture)), key)
                Next
            Next
        Next
    End Sub

    <Fact>
    Public Sub RibbonLabelsComeFromTheChineseSatellites()
        ' Ids of every element in the second ribbon whose label comes from a getLabel callback.
        Dim ids = XDocument.Load(Asm.GetManifestResourceStream(Ribbons(1))).Descendants().Where(Function(e) e.Attribute("getLabel") IsNot Nothing).Select(Function(e) CStr(e.Attribute("id"))).ToList()
        For Each culture In {"zh-Hans", "zh-Hant"}
            ' tryParents False stops fallback to the neutral resources, so a label absent from the
            ' satellite fails; a missing satellite gives Nothing and the test throws.
            Dim labels = Res.ResourceManager.GetResourceSet(New CultureInfo(culture), True, False)
            For Each id In ids
                Assert.False(String.IsNullOrEmpty(labels.GetString(id)), culture & ": " & id)
            Next
        Next
    End Sub

    ''' <summary>The parameter and return types PowerPoint calls each kind of ribbon callback with.</summary>
    Private Shared Function CallbackSignature(attribute As String, element As String) As String
        ' Strings use the same "(params)return" format that PublicMethodsOfThisAddIn builds; a
        ' toggleButton's onAction gets the extra Boolean for its pressed state.
        Select Case attribute
            Case "onLoad" : Return "(IRibbonUI)Void"
            Case "loadImage" : Return "(String)Bitmap"
            Case "getLabel", "getScreentip", "getSupertip" : Return "(IRibbonControl)String"
            Case "getEnabled", "getVisible", "getPressed" : Return "(IRibbonControl)Boolean"
            Case "getImage" : Return "(IRibbonControl)Bitmap"
            Case "onAction" : Return If(element = "toggleButton", "(IRibbonControl,Boolean)Void", "(IRibbonControl)Void")
        End Select
        Return Nothing
    End Function

    ''' <summary>Reads ThisAddIn's public methods from the assembly's metadata, since Mono can't load its WPF-typed fields.</summary>
    Private Shared Function PublicMethodsOfThisAddIn() As HashSet(Of String)
        Dim result As New HashSet(Of String)
        ' Using disposes the PEReader, which also closes the file stream it was given.
        Using pe As New PEReader(IO.File.OpenRead(Asm.Location))
            Dim md = pe.GetMetadataReader()
            ' Matches by simple name only, ignoring namespace; Single throws if no type, or more
            ' than one, is named ThisAddIn.
            Dim addin = md.TypeDefinitions.Select(Function(h) md.GetTypeDefinition(h)).Single(Function(t) md.GetString(t.Name) = "ThisAddIn")
            For Each mh In addin.GetMethods()
                Dim m = md.GetMethodDefinition(mh)
                ' MemberAccessMask isolates the visibility bits, so Friend, Protected and Private
                ' methods are skipped.
                If (m.Attributes And MethodAttributes.MemberAccessMask) <> MethodAttributes.Public Then Continue For
                Dim blob = md.GetBlobReader(m.Signature)
                ' A generic signature holds a generic parameter count before the parameter count,
                ' which the reads below do not expect.
                If blob.ReadSignatureHeader().IsGeneric Then Continue For
                ' A method signature blob holds the header, the parameter count, the return type,
                ' then each parameter type in order.
                Dim count = blob.ReadCompressedInteger()
                Dim returns = TypeName(md, blob)
                Dim params As New List(Of String)
                For i = 1 To count
                    ' TypeName does not consume the rest of an unrecognised type, so after a "?"
                    ' the blob position is unreliable and reading stops; the entry then contains
                    ' "?" and matches no callback signature.
                    If returns = "?" OrElse params.Contains("?") Then Exit For
                    params.Add(TypeName(md, blob))
                Next
                ' A public Sub OnLoad(ui As IRibbonUI) becomes "OnLoad(IRibbonUI)Void".
                result.Add(md.GetString(m.Name) & "(" & String.Join(",", params) & ")" & returns)
            Next
        End Using
        Return result
    End Function

    ''' <summary>
    ''' BlobReader is a structure, so ByRef is what lets each call advance the caller's read
    ''' position.
    ''' </summary>
    Private Shared Function TypeName(md As MetadataReader, ByRef blob As BlobReader) As String
        Select Case blob.ReadSignatureTypeCode()
            Case SignatureTypeCode.Void : Return "Void"
            Case SignatureTypeCode.Boolean : Return "Boolean"
            Case SignatureTypeCode.String : Return "String"
            Case SignatureTypeCode.TypeHandle
                Dim h = blob.ReadTypeHandle()
                ' Only the simple name is kept, so IRibbonControl matches whichever namespace
                ' declares it.
                If h.Kind = HandleKind.TypeReference Then Return md.GetString(md.GetTypeReference(CType(h, TypeReferenceHandle)).Name)
                Return md.GetString(md.GetTypeDefinition(CType(h, TypeDefinitionHandle)).Name)
        End Select
        ' Any other type code, such as Int32, arrays or generic instances, yields "?".
        Return "?"
    End Function
End Class
