' Stand-in for PowerPoint behind NetOffice's API: what PowerPoint writes to files and to the clipboard.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports A = DocumentFormat.OpenXml.Drawing
Imports P = DocumentFormat.OpenXml.Presentation
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Namespace NetOffice.PowerPointApi

    ''' <summary>
    ''' Copies go to the clipboard in PowerPoint's formats: shapes as "Art::GVML ClipFormat" (with a "PNG" picture),
    ''' slides as "PowerPoint 14.0 Slides Package" (a .pptx package). Both carry a token under which the copied
    ''' objects are kept, so Paste adds copies of them as they were. Saved presentations carry such a token too.
    ''' </summary>
    Friend Module Files
        Friend Const ShapesFormat As String = "Art::GVML ClipFormat"
        Friend Const SlidesFormat As String = "PowerPoint 14.0 Slides Package"

        Friend Sub PutShapes(shapes As IEnumerable(Of Shape))
            Dim list As List(Of Shape) = shapes.ToList()
            If list.Count = 0 OrElse list.Any(Function(s) s._deleted) Then Throw Fail("Shape.Copy : Object does not exist.")
            Dim kept As List(Of Shape) = list.Select(Function(s) Cloner.Copy(s, s._owner, Nothing, s._parent, Nothing)).ToList()
            Dim box As RectangleF = Bounds(list)
            Dim data As New DataObject()
            data.SetData(ShapesFormat, New MemoryStream(Encoding.UTF8.GetBytes(Store.Put(kept))))
            ' The PNG copy is a blank white image sized to the shapes' joint bounds, where
            ' PowerPoint puts a rendering of the shapes.
            data.SetData("PNG", New MemoryStream(PngBytes(Pixels(box.Width), Pixels(box.Height))))
            Clipboard.SetDataObject(data, True)
        End Sub

        Friend Function TakeShapes() As List(Of Shape)
            Dim data As IDataObject = Clipboard.GetDataObject()
            Dim stream As MemoryStream = TryCast(data?.GetData(ShapesFormat), MemoryStream)
            ' Paste reads back only the token and looks the shapes up in this process's store, so
            ' shapes copied by PowerPoint itself or by another process paste nothing here, unlike
            ' PowerPoint, which reads the clipboard contents.
            Dim kept As List(Of Shape) = If(stream Is Nothing, Nothing, TryCast(Store.Take(Encoding.UTF8.GetString(stream.ToArray())), List(Of Shape)))
            If kept Is Nothing Then Throw Fail("Shapes.Paste : Invalid request.  Clipboard is empty or contains data which may not be pasted here.")
            Return kept
        End Function

        Friend Sub PutSlides(slide As Slide)
            Dim kept As New List(Of Slide) From {Cloner.Copy(slide, slide._pres, slide._pres, slide._layout, slide._layout)}
            Dim data As New DataObject()
            data.SetData(SlidesFormat, New MemoryStream(Package({slide}, slide._pres.PageSetup, Store.Put(kept))))
            Clipboard.SetDataObject(data, True)
        End Sub

        Friend Function TakeSlides() As List(Of Slide)
            Dim data As IDataObject = Clipboard.GetDataObject()
            Dim stream As MemoryStream = TryCast(data?.GetData(SlidesFormat), MemoryStream)
            Dim kept As List(Of Slide) = Nothing
            If stream IsNot Nothing Then
                Using copy As New MemoryStream(stream.ToArray())
                    kept = TryCast(Store.Take(ReadToken(copy)), List(Of Slide))
                End Using
            End If
            If kept Is Nothing Then Throw Fail("Slides.Paste : Invalid request.  Clipboard is empty or contains data which may not be pasted here.")
            Return kept
        End Function

        Friend Function Bounds(shapes As IEnumerable(Of Shape)) As RectangleF
            Dim left As Single = shapes.Min(Function(s) s.Left), top As Single = shapes.Min(Function(s) s.Top)
            Return New RectangleF(left, top, shapes.Max(Function(s) s.Left + s.Width) - left, shapes.Max(Function(s) s.Top + s.Height) - top)
        End Function

        ''' <summary>Writes the presentation as FileFormat asks; True when that made it a presentation file.</summary>
        Friend Function WriteAs(pres As Presentation, fileName As String, format As PpSaveAsFileType) As Boolean
            Dim w As Integer = Pixels(pres.PageSetup.SlideWidth), h As Integer = Pixels(pres.PageSetup.SlideHeight)
            Select Case format
                Case PpSaveAsFileType.ppSaveAsGIF, PpSaveAsFileType.ppSaveAsJPG, PpSaveAsFileType.ppSaveAsPNG, PpSaveAsFileType.ppSaveAsBMP, PpSaveAsFileType.ppSaveAsTIF
                    Dim kind As String = format.ToString().Substring("ppSaveAs".Length)
                    Directory.CreateDirectory(fileName)
                    For Each s As Slide In pres.Slides
                        WriteImage(Path.Combine(fileName, "Slide" & s.SlideIndex & "." & kind), kind, w, h)
                    Next
                    Return False
                Case PpSaveAsFileType.ppSaveAsPDF
                    ' A PDF export writes an empty file, where PowerPoint writes the slides as a
                    ' PDF document.
                    File.WriteAllBytes(fileName, {})
                    Return False
                Case PpSaveAsFileType.ppSaveAsMP4, PpSaveAsFileType.ppSaveAsWMV
                    WriteVideo(fileName)
                    Return False
                Case Else
                    Dim kept As Presentation = Cloner.Copy(pres, pres._app, pres._app, pres._windows, Nothing, pres._show, Nothing)
                    File.WriteAllBytes(fileName, Package(pres.Slides.Items, pres.PageSetup, Store.Put(kept)))
                    Return True
            End Select
        End Function

        ''' <summary>An empty MP4 container (only its file-type box) for .mp4; an empty file otherwise.</summary>
        Friend Sub WriteVideo(fileName As String)
            ' Video exports hold no frames: an .mp4 gets only a header box and any other name an
            ' empty file, while PowerPoint encodes the slides as video.
            If Path.GetExtension(fileName).Equals(".mp4", StringComparison.OrdinalIgnoreCase) Then
                File.WriteAllBytes(fileName, {0, 0, 0, 24, &H66, &H74, &H79, &H70, &H69, &H73, &H6F, &H6D, 0, 0, 2, 0, &H69, &H73, &H6F, &H6D, &H6D, &H70, &H34, &H31})
            Else
                File.WriteAllBytes(fileName, {})
            End If
        End Sub

        ''' <summary>A blank white image; the kind is a filter name ("PNG", "JPG", ...) or else the file's extension.</summary>
        Friend Sub WriteImage(fileName As String, kind As String, width As Integer, height As Integer)
            ' Every exported slide image is plain white, where PowerPoint draws the slide's
            ' content.
            Using bmp As Bitmap = Blank(width, height)
                bmp.Save(fileName, ImageKind(If(String.IsNullOrWhiteSpace(kind), Path.GetExtension(fileName), kind)))
            End Using
        End Sub

        Friend Function PngBytes(width As Integer, height As Integer) As Byte()
            Using bmp As Bitmap = Blank(width, height), ms As New MemoryStream()
                bmp.Save(ms, ImageFormat.Png)
                Return ms.ToArray()
            End Using
        End Function

        Private Function Blank(width As Integer, height As Integer) As Bitmap
            Dim bmp As New Bitmap(System.Math.Max(1, width), System.Math.Max(1, height))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
            End Using
            Return bmp
        End Function

        Private Function ImageKind(kind As String) As ImageFormat
            Select Case kind.Trim().TrimStart("."c).ToUpperInvariant()
                Case "JPG", "JPEG" : Return ImageFormat.Jpeg
                Case "GIF" : Return ImageFormat.Gif
                Case "BMP" : Return ImageFormat.Bmp
                Case "TIF", "TIFF" : Return ImageFormat.Tiff
                Case Else : Return ImageFormat.Png
            End Select
        End Function

        ''' <summary>The token a package written here carries, or Nothing.</summary>
        Friend Function ReadToken(fileName As String) As String
            If Not File.Exists(fileName) Then Return Nothing
            Using stream As Stream = File.OpenRead(fileName)
                Return ReadToken(stream)
            End Using
        End Function

        Friend Function ReadToken(stream As Stream) As String
            Try
                Using doc As PresentationDocument = PresentationDocument.Open(stream, False)
                    Return doc.PackageProperties.Identifier
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>A .pptx package: the slides with their shapes' ids, names and places (no formatting).</summary>
        Friend Function Package(slides As IEnumerable(Of Slide), page As PageSetup, token As String) As Byte()
            ' The package holds only each shape's id, name, place, rotation and, for plain shapes,
            ' text, with every geometry a rectangle and pictures without image data; PowerPoint
            ' saves full formatting, geometry and media.
            Using ms As New MemoryStream()
                Using doc As PresentationDocument = PresentationDocument.Create(ms, PresentationDocumentType.Presentation)
                    doc.PackageProperties.Identifier = token
                    Dim part As PresentationPart = doc.AddPresentationPart()
                    Dim ids As New P.SlideIdList()
                    part.Presentation = New P.Presentation(ids, New P.SlideSize() With {.Cx = CInt(Emu(page.SlideWidth)), .Cy = CInt(Emu(page.SlideHeight))},
                                                           New P.NotesSize() With {.Cx = Emu(page.SlideHeight), .Cy = Emu(page.SlideWidth)})
                    Dim id As UInteger = 256
                    For Each s As Slide In slides
                        Dim slidePart As SlidePart = part.AddNewPart(Of SlidePart)()
                        slidePart.Slide = New P.Slide(New P.CommonSlideData(Tree(s.Shapes.Items)))
                        ids.Append(New P.SlideId() With {.Id = id, .RelationshipId = part.GetIdOfPart(slidePart)})
                        id += 1UI
                    Next
                End Using
                Return ms.ToArray()
            End Using
        End Function

        Private Function Emu(points As Single) As Long
            Return CLng(System.Math.Max(0, points) * 12700)
        End Function

        Private Function Tree(shapes As IEnumerable(Of Shape)) As P.ShapeTree
            Dim t As New P.ShapeTree(
                New P.NonVisualGroupShapeProperties(New P.NonVisualDrawingProperties() With {.Id = 1UI, .Name = ""}, New P.NonVisualGroupShapeDrawingProperties(), New P.ApplicationNonVisualDrawingProperties()),
                New P.GroupShapeProperties(New A.TransformGroup()))
            For Each s As Shape In shapes
                t.Append(Element(s))
            Next
            Return t
        End Function

        Private Function Element(s As Shape) As OpenXmlElement
            Dim nv As New P.NonVisualDrawingProperties() With {.Id = CUInt(System.Math.Max(0, s.Id)), .Name = If(s.Name, "")}
            Dim offset As New A.Offset() With {.X = CLng(s.Left * 12700), .Y = CLng(s.Top * 12700)}
            Dim extents As New A.Extents() With {.Cx = Emu(s.Width), .Cy = Emu(s.Height)}
            Select Case s.Type
                Case MsoShapeType.msoPicture
                    Return New P.Picture(New P.NonVisualPictureProperties(nv, New P.NonVisualPictureDrawingProperties(), New P.ApplicationNonVisualDrawingProperties()),
                                         New P.BlipFill(New A.Blip(), New A.Stretch(New A.FillRectangle())),
                                         New P.ShapeProperties(New A.Transform2D(offset, extents) With {.Rotation = CInt(s.Rotation * 60000)},
                                                               New A.PresetGeometry(New A.AdjustValueList()) With {.Preset = A.ShapeTypeValues.Rectangle}))
                ' Charts and SmartArt are written as empty table frames, whereas PowerPoint writes
                ' each with its own graphic data.
                Case MsoShapeType.msoTable, MsoShapeType.msoChart, MsoShapeType.msoSmartArt
                    Return New P.GraphicFrame(New P.NonVisualGraphicFrameProperties(nv, New P.NonVisualGraphicFrameDrawingProperties(), New P.ApplicationNonVisualDrawingProperties()),
                                              New P.Transform(offset, extents), New A.Graphic(New A.GraphicData() With {.Uri = "http://schemas.openxmlformats.org/drawingml/2006/table"}))
                Case MsoShapeType.msoGroup
                    Dim g As New P.GroupShape(New P.NonVisualGroupShapeProperties(nv, New P.NonVisualGroupShapeDrawingProperties(), New P.ApplicationNonVisualDrawingProperties()),
                                              New P.GroupShapeProperties(New A.TransformGroup(offset, extents)))
                    For Each item As Shape In s.GroupItems
                        g.Append(Element(item))
                    Next
                    Return g
                Case Else
                    Return New P.Shape(New P.NonVisualShapeProperties(nv, New P.NonVisualShapeDrawingProperties(), New P.ApplicationNonVisualDrawingProperties()),
                                       New P.ShapeProperties(New A.Transform2D(offset, extents) With {.Rotation = CInt(s.Rotation * 60000)},
                                                             New A.PresetGeometry(New A.AdjustValueList()) With {.Preset = A.ShapeTypeValues.Rectangle}),
                                       New P.TextBody(New A.BodyProperties(), New A.ListStyle(), New A.Paragraph(New A.Run(New A.Text(s.TextFrame.TextRange.Text)))))
            End Select
        End Function
    End Module

End Namespace
