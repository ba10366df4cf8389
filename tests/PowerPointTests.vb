Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

''' <summary>
''' The add-in's classes that act on PowerPoint, run on the NetOffice stand-in's presentation.
''' </summary>
Public Class PowerPointTests

    ''' <summary>
    ''' Every call builds a new Application and presentation, so no test sees another test's shapes
    ''' or effects.
    ''' </summary>
    Private Shared Function NewSlide() As Slide
        Dim app As New Application()
        Return app.Presentations.Add().Slides.Add(1, PpSlideLayout.ppLayoutBlank)
    End Function

    <Fact>
    Public Sub Adjustments_ListsSharedHandlesAndWritesThemToEveryShape()
        Dim sld = NewSlide()
        Dim first = sld.Shapes.AddShape(MsoAutoShapeType.msoShapeRightArrow, 0, 0, 100, 50)
        Dim second = sld.Shapes.AddShape(MsoAutoShapeType.msoShapeRightArrow, 0, 60, 100, 50)
        sld.Shapes.AddShape(MsoAutoShapeType.msoShapeRoundedRectangle, 0, 120, 100, 50)
        Dim list As New Fenvolix.Tools.Adjustments()

        ' The list was created before Reset and still fills, so it reflects shared state that the
        ' shared Reset sets. Both shapes are right arrows with two handles each, giving two
        ' entries; list(1) is the second handle, so it writes Adjustments(2) on both arrows.
        Fenvolix.Tools.Adjustments.Reset(sld.Shapes.Range(New Object() {1, 2}))
        Assert.Equal(2, list.Count)
        list(1).Value = 0.3F
        Assert.Equal(0.3F, first.Adjustments(2))
        Assert.Equal(0.3F, second.Adjustments(2))

        ' Shapes of different types list no handles; no selection clears the list.
        Fenvolix.Tools.Adjustments.Reset(sld.Shapes.Range(New Object() {1, 3}))
        ' Shape 3 is a rounded rectangle, so the two selected shapes differ in type.
        Assert.Empty(list)
        Fenvolix.Tools.Adjustments.Reset(sld.Shapes.Range(New Object() {1, 2}))
        ' Nothing empties the list even right after a selection that had filled it.
        Fenvolix.Tools.Adjustments.Reset(Nothing)
        Assert.Empty(list)
    End Sub

    <Fact>
    Public Sub Adjustments_PutsBackTheValueAShapeRejects()
        Dim sld = NewSlide()
        Dim arrow = sld.Shapes.AddShape(MsoAutoShapeType.msoShapeRightArrow, 0, 0, 100, 50)
        Dim list As New Fenvolix.Tools.Adjustments()
        Fenvolix.Tools.Adjustments.Reset(sld.Shapes.Range(New Object() {1}))
        ' A handle the shape lacks is skipped rather than written.
        list.SetAdjustmentValue(0.9F, 3)
        ' The arrow has two handles, so handle 3 adds nothing and handle 1 keeps its value of 0.5.
        Assert.Equal(2, arrow.Adjustments.Count)
        Assert.Equal(0.5F, arrow.Adjustments(1))
    End Sub

    <Fact>
    Public Sub Animations_DeletesOnlyThatShapesEffectsFromEverySequence()
        Dim sld = NewSlide()
        Dim target = sld.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 0, 0, 100, 50)
        Dim other = sld.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, 0, 60, 100, 50)
        ' The target has two effects in the main sequence and one in an interactive sequence,
        ' while the other shape has one in each.
        With sld.TimeLine
            .MainSequence.AddEffect(target, MsoAnimEffect.msoAnimEffectFade)
            .MainSequence.AddEffect(other, MsoAnimEffect.msoAnimEffectFade)
            .MainSequence.AddEffect(target, MsoAnimEffect.msoAnimEffectSpin)
            Dim interactive = .InteractiveSequences.Add()
            interactive.AddEffect(target, MsoAnimEffect.msoAnimEffectFade)
            interactive.AddEffect(other, MsoAnimEffect.msoAnimEffectFade)
        End With

        Fenvolix.Tools.Animations.DeleteAnimationByShape(target)

        ' Single throws unless exactly one effect is left, so each assert checks both that the
        ' target's effects are gone and that the other shape's effect stayed.
        Assert.Equal(other.Id, sld.TimeLine.MainSequence.Cast(Of Effect).Single().Shape.Id)
        Assert.Equal(other.Id, sld.TimeLine.InteractiveSequences(1).Cast(Of Effect).Single().Shape.Id)
    End Sub
End Class
