Imports System.Drawing
Imports System.Windows.Forms
Imports SydeVex.ToolTipEx.SydeVex.WinControls
Imports Xunit

''' <summary>The rules of ToolTipEx that the jobs rest on: its drawing, its sizing and its associated control.</summary>
Public Class ToolTipExTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own Target.
    ''' </summary>
    Private ReadOnly Target As New Button()

    ''' <summary>A tip for Target with its fonts, colours, caption and title set.</summary>
    Private Function NewTip(ByVal caption As String) As ToolTipEx
        ' Explicit fonts keep the measured sizes fixed. A yellow GradientColor against a blue
        ' BackColor makes the two ends of the gradient easy to tell apart.
        Dim tip As New ToolTipEx()
        tip.TitleFont = New Font("Arial", 14, FontStyle.Bold)
        tip.ContentFont = New Font("Arial", 8.25)
        tip.GradientColor = Color.Yellow
        tip.BackColor = Color.Blue
        tip.ForeColor = Color.Black
        tip.ToolTipTitle = "T"
        tip.SetToolTip(Target, caption)
        Return tip
    End Function

    ''' <summary>
    ''' A summed channel difference under 60 allows for gradient blending and anti-aliasing. For
    ''' example, (250,250,10) against yellow gives 5+5+10=20, so it is near.
    ''' </summary>
    Private Shared Function IsNear(ByVal expected As Color, ByVal actual As Color) As Boolean
        Return Math.Abs(CInt(expected.R) - actual.R) + Math.Abs(CInt(expected.G) - actual.G) + Math.Abs(CInt(expected.B) - actual.B) < 60
    End Function

    <Fact>
    Public Sub DrawFillsAGradientFromGradientColorToBackColor()
        Dim tip = NewTip("x")
        Using picture = RaiseDraw(tip, Target, New Size(200, 100))
            ' (2,2) and (197,97) sit just inside the border at opposite corners of the 200x100
            ' picture, where the gradient should be at GradientColor and at BackColor.
            Assert.True(IsNear(Color.Yellow, picture.GetPixel(2, 2)), picture.GetPixel(2, 2).ToString())
            Assert.True(IsNear(Color.Blue, picture.GetPixel(197, 97)), picture.GetPixel(197, 97).ToString())
        End Using
    End Sub

    <Fact>
    Public Sub DrawShowsTheTitleBandOnlyWithATitle()
        Dim tip = NewTip("x")
        ' The image is left half red and right half white, so one picture can show both the image
        ' and the white that was made transparent.
        Dim image As New Bitmap(20, 10)
        Using g = Graphics.FromImage(image)
            g.FillRectangle(Brushes.Red, 0, 0, 10, 10)
            g.FillRectangle(Brushes.White, 10, 0, 10, 10)
        End Using
        tip.TitleImage = image

        ' The band: a black line at TitleHeight, the image at the top-left with its white made transparent,
        ' and the content below the band.
        Using picture = RaiseDraw(tip, Target, New Size(200, 100))
            Assert.Equal(Color.Black.ToArgb(), picture.GetPixel(100, tip.TitleHeight).ToArgb())
            ' If the image is scaled to the 40-pixel band, as the sizing test below assumes, it
            ' spans about 80 pixels. Then x=10 falls in its red half and x=60 in its white half.
            Assert.True(IsNear(Color.Red, picture.GetPixel(10, 20)), picture.GetPixel(10, 20).ToString())
            Dim behindWhite = picture.GetPixel(60, 20)
            Assert.False(IsNear(Color.White, behindWhite), behindWhite.ToString())
            ' The caption still has to be drawn below the band.
            Assert.NotEqual(-1, RightmostInk(picture, tip.TitleHeight + 2))
        End Using

        ' No title: no line, and the content starts Margin from the top.
        tip.TitleImage = Nothing
        ' An empty title with no image counts as no title.
        tip.ToolTipTitle = String.Empty
        Using picture = RaiseDraw(tip, Target, New Size(200, 100))
            Assert.False(IsDark(picture.GetPixel(100, tip.TitleHeight)))
            ' Without a title the one-line caption starts Margin from the top. It then ends above
            ' row TitleHeight+2, so the scan from there finds no ink.
            Assert.Equal(-1, RightmostInk(picture, tip.TitleHeight + 2))
        End Using

        ' A tip made without fonts is sized and draws its caption with the default fonts.
        Dim plain As New ToolTipEx(Target)
        plain.ToolTipTitle = "T"
        plain.SetToolTip(Target, "x")
        ' A size that differs from the 7x7 passed in shows that Popup measured the caption with
        ' the default fonts.
        Assert.NotEqual(New Size(7, 7), RaisePopup(plain, Target, New Size(7, 7)))
        Using picture = RaiseDraw(plain, Target, New Size(200, 100))
            Assert.NotEqual(-1, RightmostInk(picture, plain.TitleHeight + 2))
        End Using
    End Sub

    <Fact>
    Public Sub DrawShowsContentOnlyWhenSetAndUserDefined()
        Dim tip = NewTip("i")
        ' With TitleHeight at 0 the text starts near the top, so scanning from row 2 sees it.
        tip.TitleHeight = 0
        Dim wide As String = "WWWWWWWWWWWW"
        ' The caption "i" ends here. The twelve W's of Content must reach well past it, by more
        ' than 40 pixels.
        Dim captionEnd = tip.Margin + TextRenderer.MeasureText("i", tip.ContentFont).Width

        tip.Content = wide
        tip.ContentPriority = ToolTipEx.eContentPriority.UserDefinedToolTipContent
        Using picture = RaiseDraw(tip, Target, New Size(200, 60))
            Assert.True(RightmostInk(picture, 2) > captionEnd + 40)
        End Using

        ' With Content empty, the caption is drawn even under UserDefinedToolTipContent.
        tip.Content = String.Empty
        Using picture = RaiseDraw(tip, Target, New Size(200, 60))
            Assert.InRange(RightmostInk(picture, 2), tip.Margin, captionEnd)
        End Using

        tip.Content = wide
        ' Under this priority the control's caption wins, even with Content set.
        tip.ContentPriority = ToolTipEx.eContentPriority.AssociatedControlToolTipContent
        Using picture = RaiseDraw(tip, Target, New Size(200, 60))
            Assert.InRange(RightmostInk(picture, 2), tip.Margin, captionEnd)
        End Using
    End Sub

    <Fact>
    Public Sub PopupAutoSizeFitsTheWiderOfContentAndTitleWithImage()
        Dim tip = NewTip("a rather long caption for the content")
        tip.TitleImage = New Bitmap(64, 32)
        Dim content = TextRenderer.MeasureText(tip.GetToolTip(Target), tip.ContentFont)
        ' Both sizes share this height. A longer title changes only the width.
        Dim expectedHeight = content.Height + 2 * tip.Margin + tip.TitleHeight

        Assert.Equal(New Size(content.Width + 2 * tip.Margin, expectedHeight), RaisePopup(tip, Target, New Size(7, 7)))

        ' A longer title: the title plus the image scaled to the band (64x32 at 40 gives 80) sets the width.
        tip.ToolTipTitle = "A title much wider than its caption"
        Dim title = TextRenderer.MeasureText(tip.ToolTipTitle, tip.TitleFont)
        ' The width is the title plus the 80-pixel scaled image plus Margin on each side.
        Assert.Equal(New Size(title.Width + 80 + 2 * tip.Margin, expectedHeight), RaisePopup(tip, Target, New Size(7, 7)))
    End Sub

    <Fact>
    Public Sub PopupWithoutAutoSizeOrSizeComputesTheSize()
        Dim tip = NewTip("caption")
        Dim computed = RaisePopup(tip, Target, New Size(7, 7))
        tip.AutoSize = False
        ' With AutoSize off and no size given to the constructor, the size is still computed.
        Assert.Equal(computed, RaisePopup(tip, Target, New Size(7, 7)))
    End Sub

    <Fact>
    Public Sub PopupWithoutAutoSizeTakesTheSizeGivenToTheConstructor()
        Dim tip As New ToolTipEx(Target, New Size(50, 60))
        tip.AutoSize = False
        ' The size given to the constructor is used as it stands, whatever Windows Forms offers.
        Assert.Equal(New Size(50, 60), RaisePopup(tip, Target, New Size(7, 7)))
    End Sub

    <Fact>
    Public Sub SetToolTipMovesTheCustomLookToTheNewControl()
        Dim tip = NewTip("first")
        Dim other As New Button()
        ' Setting a tip for a second control moves the custom gradient and sizing to that control.
        tip.SetToolTip(other, "second")

        Using picture = RaiseDraw(tip, other, New Size(200, 100))
            Assert.True(IsNear(Color.Yellow, picture.GetPixel(2, 2)))
        End Using
        Assert.NotEqual(New Size(7, 7), RaisePopup(tip, other, New Size(7, 7)))

        ' The first control now has the standard look: a plain BackColor, and the size Windows Forms gave.
        Using picture = RaiseDraw(tip, Target, New Size(200, 100))
            Assert.Equal(Color.Blue.ToArgb(), picture.GetPixel(2, 2).ToArgb())
            Assert.Equal(Color.Blue.ToArgb(), picture.GetPixel(197, 97).ToArgb())
        End Using
        ' Target now keeps the 7x7 size that Windows Forms gave it.
        Assert.Equal(New Size(7, 7), RaisePopup(tip, Target, New Size(7, 7)))
    End Sub

    <Fact>
    Public Sub ShowStoresTitleImagesAndFontsBeforeThePopup()
        Using form As New Form()
            form.Controls.Add(Target)
            form.Show()
            Dim titleImage As New Bitmap(4, 4), contentImage As New Bitmap(4, 4)
            Dim titleFont As New Font("Arial", 12), contentFont As New Font("Arial", 9)
            ' Each Show overload must store the title, both images and both fonts before its Popup
            ' runs.
            Dim shows As Action(Of ToolTipEx)() = {
                Sub(tip) tip.Show("title", "text", titleImage, contentImage, titleFont, contentFont, Target),
                Sub(tip) tip.Show("title", "text", titleImage, contentImage, titleFont, contentFont, Target, 5000),
                Sub(tip) tip.Show("title", "text", titleImage, contentImage, titleFont, contentFont, Target, 1, 2),
                Sub(tip) tip.Show("title", "text", titleImage, contentImage, titleFont, contentFont, Target, New Point(1, 2)),
                Sub(tip) tip.Show("title", "text", titleImage, contentImage, titleFont, contentFont, Target, New Point(1, 2), 5000),
                Sub(tip) tip.Show("title", "text", titleImage, contentImage, titleFont, contentFont, Target, 1, 2, 5000)}

            For Each show In shows
                ' A fresh tip for each overload keeps values stored by one Show from passing the
                ' next check.
                Using tip = NewTip("caption")
                    Dim seen As Object() = Nothing
                    ' Only the first Popup is recorded, which is the one raised by Show itself.
                    AddHandler tip.Popup, Sub(sender, e) If seen Is Nothing Then seen = New Object() {tip.ToolTipTitle, tip.TitleImage, tip.ContentImage, tip.TitleFont, tip.ContentFont}
                    show(tip)
                    ' The tip is hidden before it is disposed, so the next overload starts with no
                    ' tip on screen.
                    tip.Hide(Target)
                    Assert.Equal(New Object() {"title", titleImage, contentImage, titleFont, contentFont}, seen)
                End Using
            Next
        End Using
    End Sub
End Class
