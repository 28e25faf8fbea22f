Imports System.Drawing
Imports Tordezo.Accounting.Graphics
Imports Xunit

Public Class GlyphsTests
    <Fact>
    Public Sub ServesEveryEmbeddedIcon()
        ' Each of the five properties is read once, and each image is disposed after its size
        ' check; an exception from any property fails the test.
        For Each image As Image In {Glyphs.CustomForm, Glyphs.CustomReport, Glyphs.Designer, Glyphs.Photo, Glyphs.Info}
            Assert.True(image.Width > 0 AndAlso image.Height > 0)
            image.Dispose()
        Next
    End Sub
End Class
