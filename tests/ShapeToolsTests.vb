Imports P = DocumentFormat.OpenXml.Presentation

Public Class ShapeToolsTests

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
        ' Setting the XML rebuilds the list, so later edits reach the new elements.
        shapes.Xml = shapes.Xml
        shapes(0).NoResize = True
        Assert.Contains("noResize=""1""", shapes.Xml)
    End Sub

End Class
