Imports NetOffice.PowerPointApi


Public Class Animations

    Public Shared Sub DeleteAnimationByShape(shape As NetOffice.PowerPointApi.Shape)
        ' Any error jumps to the next statement, so an effect that fails is skipped silently.
        On Error Resume Next
        ' Parent is late-bound as Object to reach TimeLine.
        Dim trueSlide As Object = shape.Parent
        Dim shapeEffect As NetOffice.PowerPointApi.Effect
        Dim iEffect As Integer, iSequence As Integer, iShape As Integer
        With trueSlide.TimeLine
            ' 删除列表序列
            For iEffect = .MainSequence.Count To 1 Step -1
                ' Cleared first, and tested in the negative: an error resumes at the next statement,
                ' which is Continue For, so a failing effect is skipped, not deleted.
                shapeEffect = Nothing
                shapeEffect = .MainSequence(iEffect)
                If shapeEffect.Shape.Id <> shape.Id Then
                    Continue For
                End If
                shapeEffect.Delete()
            Next iEffect
            '交互序列
            For iSequence = .InteractiveSequences.Count To 1 Step -1
                For iShape = .InteractiveSequences(iSequence).Count To 1 Step -1
                    shapeEffect = Nothing
                    shapeEffect = .InteractiveSequences(iSequence).Item(iShape)
                    If shapeEffect.Shape.Id <> shape.Id Then
                        Continue For
                    End If
                    shapeEffect.Delete()
                Next iShape
            Next iSequence
        End With

    End Sub


End Class
