Imports System.Drawing
Imports Fenvolix.Tools

Public Class PublishTests

    ''' <summary>The content server's catalogue, copied beside the test assembly with the server.</summary>
    Private Shared ReadOnly TutorialJson As String = Path.Combine(Path.GetDirectoryName(GetType(PublishTests).Assembly.Location), "files", "tutorial.json")

    <Fact>
    Public Sub Tutorials_FromJsonReadsTheContentServersCatalogue()
        Dim list As Tutorials = Tutorials.FromJson(TutorialJson)
        Assert.Equal({1, 2, 3}, list.Select(Function(t) t.id))
        ' The tab index is the category, so each tab after "all" filters on cat.
        Assert.Equal(Of TutorialType)(New TutorialType() {TutorialType.person, TutorialType.tutorial, TutorialType.footage}, list.Select(Function(t) t.cat).ToArray())
        Assert.Equal(Of CostType)(New CostType() {CostType.free, CostType.coupon, CostType.price}, list.Select(Function(t) t.cost).ToArray())
        Assert.Equal("TUTOR10", list(1).coupon)
        Assert.Equal("9.90", list(2).price)
        Assert.Equal("http://share.example/tutorials/3", list(2).url)
        ' The image is a base64 PNG, as the window's template decodes it.
        Using img = Image.FromStream(New MemoryStream(Convert.FromBase64String(list(0).image)))
            Assert.Equal(New Size(16, 16), img.Size)
        End Using
    End Sub

End Class
