''' <summary>
''' Drives the editing tools through Pixel clicks on the grid and checks the bytes of glyph 0 that
''' result. Button15 to Button18 draw a line, a polyline, a circle and a fill; Button11 to Button14
''' shift part of the glyph. In layout 0 of an 8 x 8 font each byte is one column with row n as bit
''' n, and the expected arrays follow that rule.
''' </summary>
Public Class ToolTests
    <Fact>
    Public Sub LineJoinsTheTwoClickedPointsOfTheShownGlyph()
        Run(Sub()
                NewFont("8 x 8", 0)
                Click(Main.text1(65))
                ' Code 65 is chosen first, yet the line lands in glyph 0, so the new font shows
                ' code 0 again.
                NewFont("8 x 8", 0)
                Click(Main.Button15)
                Pixel(0, 0)
                Pixel(4, 4)
                ' From (0, 0) to (4, 4), column c gets row c, with bit value 2^c.
                Assert.Equal({1, 2, 4, 8, 16, 0, 0, 0}, Bytes(0))
                Assert.Equal(0, CInt(clik))
            End Sub)
    End Sub

    <Fact>
    Public Sub PolylineGoesOnFromTheLastPoint()
        Run(Sub()
                NewFont("8 x 8", 0)
                Click(Main.Button16)
                Pixel(0, 6)
                Pixel(3, 6)
                Pixel(3, 3)
                ' Row 6 is bit 64 in columns 0..3, and column 3 adds rows 3..5, so it reads 8 + 16
                ' + 32 + 64 = 120.
                Assert.Equal({64, 64, 64, 120, 0, 0, 0, 0}, Bytes(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub CircleShowsItsRadiusAndDrawsAroundTheCentre()
        Run(Sub()
                NewFont("16 x 16", 0)
                Click(Main.Button17)
                Pixel(8, 8)
                ' Hovering at column 8, row 12 shows the radius 4 from the centre (8, 8) before
                ' the second click draws.
                Raise(Main.picture1(12 * 16 + 8), "OnMouseEnter")
                Assert.Equal("R= 4", Main.Label6.Text)
                Click(Main.picture1(12 * 16 + 8))
                ' Squared distances of lit cells from the centre; all 24 lie between 13 and 18,
                ' around r² = 16.
                Dim lit = Enumerable.Range(0, 256).Where(Function(q) clr(q)).Select(Function(q) (q Mod 16 - 8) ^ 2 + (q \ 16 - 8) ^ 2).ToList()
                Assert.Equal(24, lit.Count)
                Assert.All(lit, Sub(d2) Assert.InRange(d2, 13, 18))
                ' The topmost point (8, 4) is byte 8, bit 4, value 16.
                Assert.Equal(16, fnt(8) And 16)
                ' A circle reaching just below the grid skips the point there.
                NewFont("8 x 8", 0)
                NewFont("16 x 16", 0)
                Click(Main.Button17)
                ' Centre (0, 12) and radius 4 reach row 16, past the last row 15. Cell (0, 8) is
                ' drawn; the point beyond the grid is not.
                Pixel(0, 12)
                Pixel(0, 8)
                Assert.True(clr(8 * 16))
                Assert.False(clr(16 * 16))
            End Sub)
    End Sub

    <Fact>
    Public Sub FillPaintsInsideABorderAndWarnsWithoutOne()
        Run(Sub()
                NewFont("8 x 8", 0)
                For q = 1 To 4
                    Pixel(q, 1) : Pixel(q, 4)
                Next
                Pixel(1, 2) : Pixel(1, 3) : Pixel(4, 2) : Pixel(4, 3)
                Click(Main.Button18)
                Pixel(2, 2)
                ' Columns 1..4 each hold rows 1..4: 2 + 4 + 8 + 16 = 30.
                Assert.Equal({0, 30, 30, 30, 30, 0, 0, 0}, Bytes(0))
                Assert.Equal(0, resimb)
                Dim warning = "Отсутствует или нарушена граница " & vbCr & "области заливки. Конец операции."
                Click(Main.Button18)
                Reply(DialogResult.OK)
                ' A fill started at (0, 7) lies outside any border and brings the warning.
                Pixel(0, 7)
                Assert.Equal(warning, Messages.Last())
                NewFont("8 x 8", 0)
                Pixel(0, 1) : Pixel(0, 6)
                For q = 2 To 5
                    Pixel(1, q)
                Next
                Click(Main.Button18)
                Reply(DialogResult.OK)
                ' This shape is open on the right, so the fill gives the warning and column 7
                ' stays empty.
                Pixel(0, 3)
                Assert.Equal(warning, Messages.Last())
                Assert.Equal(0, Bytes(0)(7))
            End Sub)
    End Sub

    <Fact>
    Public Sub PartialShiftsMoveThePixelsUpToTheClickedColumnOrRow()
        Run(Sub()
                NewFont("8 x 8", 0)
                Pixel(1, 1) : Pixel(5, 1) : Pixel(5, 5)
                Click(Main.Button11)
                ' Button11 moves pixels up to column 3 one step left: (1, 1) goes to (0, 1), while
                ' column 5 stays.
                Pixel(3, 0)
                Assert.Equal({2, 0, 0, 0, 0, 34, 0, 0}, Bytes(0))
                Click(Main.Button12)
                Pixel(3, 0)
                Assert.Equal({0, 2, 0, 0, 0, 34, 0, 0}, Bytes(0))
                ' Button13 shifts rows above row 3 up by one: row 1 becomes row 0 in columns 1 and
                ' 5, giving 1 and 32 + 1 = 33. Button14 moves them back.
                Click(Main.Button13)
                Pixel(0, 3)
                Assert.Equal({0, 1, 0, 0, 0, 33, 0, 0}, Bytes(0))
                Click(Main.Button14)
                Pixel(0, 3)
                Assert.Equal({0, 2, 0, 0, 0, 34, 0, 0}, Bytes(0))
                ' Row layouts carry pixels across byte borders; layout 2 keeps the leftmost pixel in
                ' bit 7, layout 3 in bit 0.
                NewFont("24 x 32", 2)
                Pixel(8, 0) : Pixel(20, 1)
                Click(Main.Button11)
                ' 24 pixels per row make 3 bytes. Pixel 8 moves to 7, which is bit 0 of byte 0 =
                ' 1. Pixel 20 in row 1, past column 17, stays as bit 3 of byte 5 = 8.
                Pixel(17, 0)
                Assert.Equal({1, 0, 0, 0, 0, 8}, Bytes(0).Take(6))
                ' At column 22 both pixels move: pixel 6 is bit 1 = 2 and pixel 19 is bit 4 = 16.
                Pixel(22, 0)
                Assert.Equal({2, 0, 0, 0, 0, 16}, Bytes(0).Take(6))
                NewFont("24 x 32", 3)
                Pixel(8, 0) : Pixel(20, 1)
                Click(Main.Button11)
                Pixel(17, 0)
                ' With bit 0 leftmost, the same moves read 128 and 16, then 64 and 8.
                Assert.Equal({128, 0, 0, 0, 0, 16}, Bytes(0).Take(6))
                Pixel(22, 0)
                Assert.Equal({64, 0, 0, 0, 0, 8}, Bytes(0).Take(6))
                ' A pixel in the top row, in any byte of it, refuses the shift up.
                NewFont("16 x 16", 2)
                Pixel(9, 0) : Pixel(3, 2)
                Click(Main.Button13)
                Pixel(0, 3)
                ' Pixel (9, 0) is byte 1 bit 6 = 64 and (3, 2) is byte 4 bit 4 = 16; both stay
                ' put.
                Assert.Equal({0, 64, 0, 0, 16, 0}, Bytes(0).Take(6))
            End Sub)
    End Sub
End Class
