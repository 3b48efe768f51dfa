''' <summary>
''' Makes a 16 x 16 font in layout 2 through Form2 and checks that it gives 256 live grid cells, 32
''' bytes per glyph, all-zero data and only that dialog's window.
''' </summary>
Public Class NewFontTests
    <Fact>
    Public Sub NewFontGivesAnEmptyGridOfTheChosenSizeAndLayout()
        Run(Sub()
                NewFont("16 x 16", 2)
                Assert.Equal(256, Main.Panel3.Controls.OfType(Of PictureBox)().Count(Function(box) Not box.IsDisposed))
                Assert.Equal("Шрифт 16 x 16, горизонтальная 1", Main.Label3.Text)
                Assert.Equal({16, 16, 32, 2}, {ncol, nstr, cb, razv})
                Assert.True(fnt.All(Function(v) v = 0))
                Assert.Equal({"Формат шрифта"}, Messages)
            End Sub)
    End Sub
End Class
