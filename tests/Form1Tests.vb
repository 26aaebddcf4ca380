Imports System.Drawing
Imports System.Resources
Imports System.Windows.Forms
Imports WindowsApplication1
Imports Xunit

''' <summary>The jobs of Form1: it starts, its tip shows the hover text, and a click shows another text.</summary>
Public Class Form1Tests

    <Fact>
    Public Sub Form1LoadsTheTitleImageAndTheHoverText()
        Using form As New Form1()
            ' The form is shown before the tip is read, so the checks run against a form that is
            ' up on screen.
            form.Show()
            Dim tip = Form1ToolTip(form)
            ' The expected bitmap is loaded by name from the application's own resources. Size and
            ' the top-left pixel are compared instead of the instance, because the resource
            ' manager can hand back a new Bitmap.
            Dim kiss = CType(New ResourceManager("WindowsApplication1.Resources", GetType(Form1).Assembly).GetObject("kiss"), Bitmap)

            Assert.NotNull(tip.TitleImage)
            Assert.Equal(kiss.Size, tip.TitleImage.Size)
            Assert.Equal(kiss.GetPixel(0, 0), CType(tip.TitleImage, Bitmap).GetPixel(0, 0))
            ' The control is looked up by its name, so renaming Button1 breaks this test and the
            ' next two.
            Dim caption = tip.GetToolTip(form.Controls("Button1"))
            Assert.StartsWith("Salut !" & vbCrLf & "Ceci", caption)
            Assert.Contains("multiligne bouton1", caption)
        End Using
    End Sub

    <Fact>
    Public Sub HoverTipIsSizedAndDrawnFromTheHoverCaption()
        Using form As New Form1()
            form.Show()
            Dim tip = Form1ToolTip(form)
            Dim button = form.Controls("Button1")
            ' The hover caption in ContentFont gives the expected size: Margin on each side, plus
            ' TitleHeight on top. With a 100x30 caption, Margin 5 and TitleHeight 40, that is
            ' 110x80.
            Dim caption = TextRenderer.MeasureText(tip.GetToolTip(button), tip.ContentFont)
            Dim content = TextRenderer.MeasureText(tip.Content, tip.ContentFont)

            ' The 10x10 passed in must be replaced by the computed size.
            Dim size = RaisePopup(tip, button, New Size(10, 10))
            Assert.Equal(New Size(caption.Width + 2 * tip.Margin, caption.Height + 2 * tip.Margin + tip.TitleHeight), size)

            Using picture = RaiseDraw(tip, button, size)
                ' Ink below the band that reaches past where Content would end shows that the
                ' longer hover caption was drawn, not Content.
                Assert.True(RightmostInk(picture, tip.TitleHeight + 2) > tip.Margin + content.Width)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ClickShowsTheClickText()
        Using form As New Form1()
            form.Show()
            Dim tip = Form1ToolTip(form)
            Dim button = CType(form.Controls("Button1"), Button)
            Dim shown As String = Nothing
            ' Only the text of the Draw raised for Button1 is kept.
            AddHandler tip.Draw, Sub(sender, e) If e.AssociatedControl Is button Then shown = e.ToolTipText

            button.PerformClick()
            ' Showing the tip after the click goes through the message queue, so messages are
            ' pumped for a second before the text is checked.
            PumpMessages(1)

            Assert.Equal("Ceci est le contenu !", shown)
        End Using
    End Sub
End Class
