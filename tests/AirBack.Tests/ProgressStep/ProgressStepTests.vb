Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' ステップ表示 ProgressStep: ProgressMax で画像を並べ、StepUp / StepBack で表示と画像が動く。
''' 画像は My.Resources の step_on / step_off (仮画像) から読む。
''' </summary>
<Collection("WinForms")>
Public Class ProgressStepTests

    Private Shared Function Steps(ps As ProgressStep.ProgressStep) As List(Of PictureBox)
        ' Step images are every PictureBox child except the one named picBase.
        Return ps.Controls.OfType(Of PictureBox)().Where(Function(p) p.Name <> "picBase").ToList()
    End Function

    Private Shared Function Caption(ps As ProgressStep.ProgressStep) As String
        ' Passing False limits Find to direct children.
        Return ps.Controls.Find("lblStep", False)(0).Text
    End Function

    <Fact>
    Public Sub StepUpAndBackMoveCaptionAndImages()
        Using ps As New ProgressStep.ProgressStep
            ps.ProgressMax = 5
            Dim pics = Steps(ps)
            Assert.Equal(5, pics.Count)
            Assert.Equal("現在のステップ(0/5)", Caption(ps))
            Assert.Equal(New Drawing.Size(23, 33), pics(0).Image.Size)
            ' The original Image references are kept so that Same and NotSame can tell which steps
            ' got a new image.
            Dim before = pics.Select(Function(p) p.Image).ToList()

            ps.StepUp()
            ps.StepUp()
            Assert.Equal("現在のステップ(2/5)", Caption(ps))
            ' After two StepUp calls the first two images are replaced, and the third still has
            ' its original image.
            Assert.NotSame(before(0), pics(0).Image)
            Assert.NotSame(before(1), pics(1).Image)
            Assert.Same(before(2), pics(2).Image)

            Dim lit = pics(1).Image
            ps.StepBack()
            Assert.Equal("現在のステップ(1/5)", Caption(ps))
            ' StepBack replaces the image of the step it leaves. The steps sit side by side, each
            ' starting where the previous one ends.
            Assert.NotSame(lit, pics(1).Image)
            Assert.Equal(pics(1).Left, pics(0).Left + pics(0).Width)
        End Using
    End Sub

    <Fact>
    Public Sub StepsStopAtBothEnds()
        Using ps As New ProgressStep.ProgressStep
            ps.ProgressMax = 2
            ' StepBack at 0 stays at 0, and the third StepUp with a maximum of 2 stays at 2.
            ps.StepBack()
            Assert.Equal("現在のステップ(0/2)", Caption(ps))
            ps.StepUp()
            ps.StepUp()
            ps.StepUp()
            Assert.Equal("現在のステップ(2/2)", Caption(ps))
        End Using
    End Sub

End Class
