Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports P = DocumentFormat.OpenXml.Presentation

Public Class ShapeToolsTests

    Private Shared Function NewSlide() As Slide
        Dim app As New Application()
        Return app.Presentations.Add().Slides.Add(1, PpSlideLayout.ppLayoutBlank)
    End Function

    <Fact>
    Public Sub AdjustmentsEditorWritesAHandleToEverySelectedShape()
        ' The editor's grid holds one row per handle of the first shape; a row's value goes to all shapes.
        Dim sld As Slide = NewSlide()
        sld.Shapes.AddShape(MsoAutoShapeType.msoShapeRightArrow, 0, 0, 100, 50)
        sld.Shapes.AddShape(MsoAutoShapeType.msoShapeRightArrow, 0, 60, 100, 50)
        Dim rows As New Adjustments()
        Adjustments.Reset(sld.Shapes.Range())
        Assert.Equal(2, rows.Count)
        rows(1).Value = 0.3F
        Assert.All(sld.Shapes.Range(), Sub(s) Assert.Equal({0.5F, 0.3F}, {s.Adjustments(1), s.Adjustments(2)}))
    End Sub

    <Fact>
    Public Sub AdjustmentsEditorListsNoHandlesForMixedShapeTypes()
        Dim sld As Slide = NewSlide()
        sld.Shapes.AddShape(MsoAutoShapeType.msoShapeRightArrow, 0, 0, 100, 50)
        sld.Shapes.AddShape(MsoAutoShapeType.msoShapeRoundedRectangle, 0, 60, 100, 50)
        Dim rows As New Adjustments()
        Adjustments.Reset(sld.Shapes.Range())
        Assert.Empty(rows)
    End Sub

    <Fact>
    Public Sub ShapeLockWritesTheLockIntoTheSlideXml()
        ' The shape lock window lists a slide's shapes, sets a lock and pastes back the slide's XML.
        Dim box As New P.Shape(New P.NonVisualShapeProperties(New P.NonVisualDrawingProperties() With {.Id = 2UI, .Name = "Box"},
                               New P.NonVisualShapeDrawingProperties(), New P.ApplicationNonVisualDrawingProperties()), New P.ShapeProperties())
        Dim tree As New P.ShapeTree(New P.NonVisualGroupShapeProperties(New P.NonVisualDrawingProperties() With {.Id = 1UI, .Name = ""},
                                    New P.NonVisualGroupShapeDrawingProperties(), New P.ApplicationNonVisualDrawingProperties()), New P.GroupShapeProperties(), box)
        Dim shapes As New OpenXmlSlide(New P.Slide(New P.CommonSlideData(tree)))
        Assert.Equal({2}, shapes.Select(Function(s) s.ID))
        shapes(0).NoMove = True
        Assert.Contains("noMove=""1""", shapes.Xml)
        shapes(0).NoMove = False
        Assert.DoesNotContain("noMove", shapes.Xml)
    End Sub

End Class
