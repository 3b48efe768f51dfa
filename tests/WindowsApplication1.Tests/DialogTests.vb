''' <summary>
''' Drives the font dialogs from the main window, answering each dialog through Answer or Reply
''' before the click that opens it. Cancelling Form2 or Form3 must leave the font unchanged. A
''' layout change must re-encode the bytes without moving a pixel. Form4 must offer only larger
''' cells and enlarge the font by repeating pixels.
''' </summary>
Public Class DialogTests
    Private Shared Sub Choose(ByVal radio As Integer)
        Answer(Sub(f)
                   Dim d = DirectCast(f, Form3)
                   ' The index is the layout number, 0 to 3, in the same order as Form3's radio
                   ' buttons.
                   Dim r = {d.RadioButton1, d.RadioButton2, d.RadioButton3, d.RadioButton4}(radio)
                   r.Checked = True
                   Click(d.Button1)
               End Sub)
    End Sub

    <Fact>
    Public Sub CancelledNewFontLeavesTheCurrentFont()
        Run(Sub()
                NewFont("8 x 8", 0)
                Pixel(3, 2)
                nosave = 0
                Answer(Sub(f) Click(DirectCast(f, Form2).Button2))
                Click(Main.Button1)
                ' In layout 0, pixel (3, 2) is byte 3 bit 2, which gives 4. It survives because
                ' Form2's Button2 only sets tip to end.
                Assert.Equal({8, 8, 4}, {ncol, nstr, CInt(fnt(3))})
                Assert.Equal("end", tip)
            End Sub)
    End Sub

    <Fact>
    Public Sub LayoutChangeReencodesTheFontAndKeepsThePicture()
        Run(Sub()
                NewFont("8 x 8", 0)
                Pixel(3, 2)
                Answer(Sub(f) Click(DirectCast(f, Form3).Button2))
                Click(Main.Button5)
                Assert.Equal({0, 4}, {razv, CInt(fnt(3))})
                Choose(2)
                Reply(DialogResult.OK)
                Click(Main.Button5)
                ' Layout 2 stores one row per byte with column 0 in the high bit. Pixel (3, 2)
                ' therefore moves to byte 2 as 2^(7-3) = 16, and byte 3 becomes 0.
                Assert.Equal({2, 16, 0}, {razv, CInt(fnt(2)), CInt(fnt(3))})
                Assert.True(clr(2 * 8 + 3))
                Assert.Equal("Шрифт 8 x 8, горизонтальная 1", Main.Label3.Text)
                Assert.Equal("Для текущего шрифта установлен " & Chr(13) & "вид  развертки: горизонтальная 1", Messages.Last())
            End Sub)
    End Sub

    <Fact>
    Public Sub EnlargingRepeatsEveryPixelAndOffersOnlyBiggerCells()
        Run(Sub()
                NewFont("8 x 8", 0)
                Pixel(1, 1)
                Dim offered As String() = Nothing
                Answer(Sub(f)
                           offered = DirectCast(f, Form4).ComboBox1.Items.Cast(Of String)().ToArray()
                           Click(DirectCast(f, Form4).Button2)
                       End Sub)
                Click(Main.Button4)
                Assert.Equal({"12 x 16", "16 x 16", "16 x 24", "24 x 32", "32 x 40", "40 x 48", "48 x 56"}, offered)
                Assert.Equal({8, 8, 2}, {ncol, nstr, CInt(fnt(1))})
                Answer(Sub(f)
                           DirectCast(f, Form4).ComboBox1.Text = "16 x 16"
                           Click(DirectCast(f, Form4).Button1)
                       End Sub)
                Click(Main.Button4)
                Assert.Equal({16, 16, 32}, {ncol, nstr, cb})
                Dim lit = Enumerable.Range(0, 256).Where(Function(q) clr(q)).ToArray()
                ' Doubling each side spreads pixel (1, 1) over columns 2 and 3 and rows 2 and 3,
                ' which are indices 34, 35, 50 and 51.
                Assert.Equal({2 * 16 + 2, 2 * 16 + 3, 3 * 16 + 2, 3 * 16 + 3}, lit)
                Assert.StartsWith("Шрифт 16 x 16, вертикальная 1", Main.Label3.Text)
                ' From 24 to 40 columns every three columns become five, the third repeated.
                NewFont("24 x 32", 0)
                Pixel(2, 0) : Pixel(23, 0)
                Answer(Sub(f)
                           DirectCast(f, Form4).ComboBox1.Text = "40 x 48"
                           Click(DirectCast(f, Form4).Button1)
                       End Sub)
                Click(Main.Button4)
                ' Column 2 fills outputs 2 to 4 and column 23 fills 37 to 39. Row 0 stays a single
                ' row, so every lit index is below 40.
                Assert.Equal({2, 3, 4, 37, 38, 39}, Enumerable.Range(0, 40 * 48).Where(Function(q) clr(q)).ToArray())
            End Sub)
    End Sub
End Class
