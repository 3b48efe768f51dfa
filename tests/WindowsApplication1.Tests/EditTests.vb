''' <summary>
''' Exercises pixel editing and glyph selection in the main window through raised mouse events and
''' simulated keys, checking the resulting bytes in fnt.
''' </summary>
Public Class EditTests
    <Fact>
    Public Sub ClickTogglesAPixelAndShowsItsPosition()
        Run(Sub()
                NewFont("8 x 8", 0)
                ' The cell index is row * 8 + column, so 19 is column 3, row 2.
                Raise(Main.picture1(2 * 8 + 3), "OnMouseEnter")
                Assert.Equal({"3", "2"}, {Main.TextBox1.Text, Main.TextBox2.Text})
                Click(Main.picture1(2 * 8 + 3))
                Assert.Equal(CByte(4), fnt(3))
                Assert.Equal(1, nosave)
                Pixel(3, 2)
                Assert.Equal(CByte(0), fnt(3))
            End Sub)
    End Sub

    <Fact>
    Public Sub ShiftPaintsAndCtrlErasesWhileTheMouseMoves()
        Run(Sub()
                NewFont("8 x 8", 2)
                Key("keydown shift")
                For column = 1 To 3
                    Raise(Main.picture1(8 + column), "OnMouseEnter")
                Next
                Key("keyup shift")
                ' Layout 2 puts column c at bit 7 - c, so columns 1 to 3 give &H70. Erasing column
                ' 2 then removes &H20, which leaves &H50.
                Assert.Equal(CByte(&H70), fnt(1))
                Key("keydown ctrl")
                Raise(Main.picture1(8 + 2), "OnMouseEnter")
                Key("keyup ctrl")
                Assert.Equal(CByte(&H50), fnt(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub PickingAGlyphShowsItAndDoubleClickCopiesItToTheNextClicked()
        Run(Sub()
                NewFont("8 x 8", 0)
                Click(Main.text1(65))
                ' sb is the glyph's byte offset: the code times the 8 bytes of an 8 x 8 glyph.
                Assert.Equal({65, 65 * 8}, {simb, sb})
                Assert.Equal(Color.Red, Main.text1(65).BackColor)
                Assert.Equal(Color.White, Main.text1(0).BackColor)
                Pixel(0, 0)
                Pixel(1, 1)
                Raise(Main.text1(65), "OnDoubleClick")
                Click(Main.text1(66))
                Assert.Equal(Glyph(65), Glyph(66))
                ' Pixels (0, 0) and (1, 1) are bit 0 of byte 0 and bit 1 of byte 1.
                Assert.Equal({1, 2, 0, 0, 0, 0, 0, 0}, Glyph(66).Select(Function(v) CInt(v)))
                Assert.Equal(Color.Blue.ToArgb(), Main.picture1(9).BackColor.ToArgb())
                Assert.True(fntsimb(66))
                Click(Main.text1(65))
                Assert.Equal(65, simb)
            End Sub)
    End Sub
End Class
