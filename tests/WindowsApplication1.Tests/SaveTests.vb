''' <summary>
''' Round-trips fonts through files. Draw builds a fixed glyph 0 and glyph 200, Save answers the
''' save dialog and presses Button23, and OpenByHand loads the file back with Button2 by answering
''' the recognition message and Form2. Each test picks a character set, number form or output kind
''' and checks the written lines. It then clears the font and compares the loaded bytes with a copy
''' taken before saving. Main is one shared window, so a test sets back options it changes, such as
''' the output kind.
''' </summary>
Public Class SaveTests
    ''' <summary>Saves through Button23 and the save dialog; returns the file.</summary>
    Friend Shared Function Save(ByVal name As String) As String
        ' Temp deletes any earlier file of that name, so the checks read only what this save
        ' wrote.
        Dim file = Temp(name)
        UseFile(Main.SaveFileDialog1, file)
        Click(Main.Button23)
        Return file
    End Function

    ''' <summary>Opens a file that recognition does not know, entering its format by hand in Form2.</summary>
    Friend Shared Sub OpenByHand(ByVal file As String, ByVal size As String, ByVal layout As Integer, ByVal negative As Boolean, ByVal charset As String)
        ' Cleared as NewFont clears it. The three answers queued next must meet the open dialog,
        ' the message box and Form2 in that order, or Run fails the test.
        nosave = 0
        UseFile(Main.OpenFileDialog1, file)
        Reply(DialogResult.OK)
        Format(size, layout, negative, charset)
        Click(Main.Button2)
        ' The message is second to last because Form2's title is recorded after it.
        Assert.Equal("Параметры  шрифта из данного файла " & vbCr & "распознать не удалось. Попробуйте" & vbCr & "задать их в ручном режиме.", Messages(Messages.Count - 2))
    End Sub

    ''' <summary>
    ''' Glyph 0 ends as C3,08,00,... because layout 0 keeps one byte per column with row n as bit n:
    ''' column 0 rows 0, 1, 6 and 7 give C3, and column 1 row 3 gives 08. Clicking text1(200) moves
    ''' to glyph 200, whose byte 2 becomes 04 from cell (2, 2).
    ''' </summary>
    Private Shared Sub Draw()
        NewFont("8 x 8", 0)
        Main.CheckBox1.Checked = False
        Main.ComboBox2.Text = "Code"
        Main.ComboBox3.Text = "$NN"
        For Each row In {0, 1, 6, 7}
            Pixel(0, row)
        Next
        Pixel(1, 3)
        Click(Main.text1(200))
        Pixel(2, 2)
    End Sub

    <Fact>
    Public Sub FullSetAsDataCodeIsReadBackByTheLoader()
        Run(Sub()
                Draw()
                Main.ComboBox1.Text = "Полный"
                Main.ComboBox2.Text = "Data code"
                Main.ComboBox3.Text = "0xNN"
                ' Copied before saving, since Draw and the load change fnt.
                Dim saved = fnt.ToArray()
                Dim file = Save("full.fnt")
                Dim lines = IO.File.ReadAllLines(file)
                ' One line per code: the 8 bytes of each 8 x 8 glyph make one line, so the full
                ' set gives 256.
                Assert.Equal(256, lines.Length)
                Assert.Equal("Data 0xC3,0x08,0x00,0x00,0x00,0x00,0x00,0x00", lines(0).Trim())
                Assert.Equal(0, nosave)
                Draw()
                OpenByHand(file, "8 x 8", 0, False, "Полный")
                Assert.Equal(saved, fnt)
            End Sub)
    End Sub

    <Fact>
    Public Sub EveryNumberFormAndPrefixIsReadBack()
        Run(Sub()
                For Each form As String In {"&hNN", "$NN", "#NN", "NNh"}
                    Draw()
                    Main.ComboBox1.Text = "Полный"
                    ' The NNh form is written with .Db code, the others with plain Code.
                    Main.ComboBox2.Text = If(form = "NNh", ".Db code", "Code")
                    Main.ComboBox3.Text = form
                    Dim saved = fnt.ToArray()
                    Dim file = Save("form.fnt")
                    ' For $NN the expected start is $C3,$08; for NNh it is .db 0C3h,08h, where C3
                    ' is written 0C3h.
                    Assert.StartsWith(If(form = "NNh", ".db 0C3h,08h,", form.Replace("NN", "C3,") & form.Replace("NN", "08")), IO.File.ReadAllLines(file)(0))
                    ' NewFont clears fnt, so the equality below comes only from the loaded file.
                    NewFont("8 x 8", 0)
                    OpenByHand(file, "8 x 8", 0, False, "Полный")
                    Assert.Equal(saved, fnt)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub EachCharacterSetWritesItsRangeAndLoadsBackInPlace()
        Run(Sub()
                ' Each set covers codes First to Last. Its first glyph gets a pixel at (3, 3), so
                ' the file's first line starts with byte 3 = $08.
                For Each range In {New With {.Name = "Сокращенный", .First = 32, .Last = 255},
                                   New With {.Name = "Кириллица", .First = 192, .Last = 255}}
                    Draw()
                    Click(Main.text1(range.First))
                    Pixel(3, 3)
                    Main.ComboBox1.Text = range.Name
                    Dim saved = fnt.ToArray()
                    Dim file = Save("set.fnt")
                    ' One line per glyph: 224 lines for codes 32..255 and 64 for 192..255.
                    Assert.Equal((range.Last - range.First + 1) * 8 / 8, IO.File.ReadAllLines(file).Length)
                    Assert.StartsWith("$00,$00,$00,$08,", IO.File.ReadAllLines(file)(0))
                    NewFont("8 x 8", 0)
                    OpenByHand(file, "8 x 8", 0, False, range.Name)
                    ' The load puts each glyph back at its own code, so bytes from First*8 on
                    ' match the copy and all bytes below stay zero.
                    Assert.Equal(saved.Skip(range.First * 8), fnt.Skip(range.First * 8).Take(saved.Length - range.First * 8))
                    Assert.True(fnt.Take(range.First * 8).All(Function(v) v = 0))
                    Assert.Equal(range.First, simb)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub CustomRangeIsWrittenAndABadOneRefused()
        Run(Sub()
                Draw()
                ' This set shows TextBox3 for the first code and takes the last code from
                ' TextBox4.
                Main.ComboBox1.Text = "Произвольный"
                Assert.True(Main.TextBox3.Visible)
                Main.TextBox3.Text = "199"
                Main.TextBox4.Text = "200"
                Dim file = Save("range.fnt")
                ' Codes 199 and 200 give two lines. The second is glyph 200, whose byte 2 is $04
                ' from Draw.
                Assert.Equal(2, IO.File.ReadAllLines(file).Length)
                Assert.StartsWith("$00,$00,$04,", IO.File.ReadAllLines(file)(1))
                ' A first code above the last is refused with a message before any save dialog, as
                ' only the OK answer is queued.
                Main.TextBox3.Text = "200"
                Main.TextBox4.Text = "10"
                Reply(DialogResult.OK)
                Click(Main.Button23)
                Assert.Equal("Некорректно задана область вывода!", Messages.Last())
            End Sub)
    End Sub

    <Fact>
    Public Sub InvertedOutputLoadsBackAsANegativeFont()
        Run(Sub()
                Draw()
                Main.ComboBox1.Text = "Полный"
                ' Inverted output writes each byte's complement: C3 becomes 3C, 08 becomes F7 and
                ' 00 becomes FF, while fnt itself stays as drawn.
                Main.CheckBox1.Checked = True
                Dim saved = fnt.ToArray()
                Dim file = Save("negative.fnt")
                Main.CheckBox1.Checked = False
                Assert.StartsWith("$3C,$F7,$FF,", IO.File.ReadAllLines(file)(0))
                Assert.Equal(saved, fnt)
                NewFont("8 x 8", 0)
                ' Loading as negative inverts the bytes back and leaves CheckBox1 checked.
                OpenByHand(file, "8 x 8", 0, True, "Полный")
                Assert.Equal(saved, fnt)
                Assert.True(Main.CheckBox1.Checked)
            End Sub)
    End Sub

    <Fact>
    Public Sub IntelHexHasValidRecordsFromTheStartAddressAndIsReadBack()
        Run(Sub()
                Draw()
                Main.ComboBox1.Text = "Кириллица"
                Main.ComboBox2.Text = "Intel HEX"
                ' Cyrillic covers codes 192..255: 64 glyphs of 8 bytes, or 512 bytes, from address
                ' 100h.
                Main.TextBox5.Text = "100h"
                Dim saved = fnt.ToArray()
                Dim suggested = ""
                Dim file = Temp("font.hex")
                ' The answer records the file name the program proposed, then chooses the real
                ' path.
                Answer(Sub(f)
                           suggested = Main.SaveFileDialog1.FileName
                           ChooseFile(Main.SaveFileDialog1, file)
                       End Sub)
                Click(Main.Button23)
                ' Main is shared by all tests, so the output kind is set back at once.
                Main.ComboBox2.Text = "Code"
                Assert.EndsWith("RUS-0100H", suggested)
                Dim lines = IO.File.ReadAllLines(file).Select(Function(line) line.Trim()).ToArray()
                ' 512 bytes at 16 per record make 32 data records plus the end record; record 31
                ' starts at 100h + 31 × 16 = 2F0h.
                Assert.Equal(33, lines.Length)
                Assert.StartsWith(":10010000", lines(0))
                Assert.StartsWith(":1002F000", lines(31))
                Assert.Equal(":00000001FF", lines.Last())
                For Each line In lines
                    ' Adds every byte after the colon, the checksum included; a valid record sums
                    ' to 0 mod 256.
                    Dim sum = Enumerable.Range(0, (line.Length - 1) \ 2).Sum(Function(q) Convert.ToInt32(line.Substring(1 + 2 * q, 2), 16))
                    Assert.Equal(0, sum Mod 256)
                Next
                NewFont("8 x 8", 0)
                OpenByHand(file, "8 x 8", 0, False, "Кириллица")
                Assert.Equal(saved.Skip(192 * 8).Take(512), fnt.Skip(192 * 8).Take(512))
                ' A file without the end record is read to its last line.
                IO.File.WriteAllLines(file, lines.Take(32))
                NewFont("8 x 8", 0)
                OpenByHand(file, "8 x 8", 0, False, "Кириллица")
                Assert.Equal(saved.Skip(192 * 8).Take(512), fnt.Skip(192 * 8).Take(512))
            End Sub)
    End Sub

    <Fact>
    Public Sub IntelHexRefusesABadStartAddress()
        Run(Sub()
                Draw()
                Main.ComboBox2.Text = "Intel HEX"
                ' Neither a non-number nor 40000 is accepted; each refusal opens one message,
                ' answered OK.
                For Each address In {"abc", "40000"}
                    Main.TextBox5.Text = address
                    Reply(DialogResult.OK)
                    Click(Main.Button23)
                    Assert.StartsWith("Начальный адрес вводится в десятичном или шестнадцатиричном", Messages.Last())
                Next
                ' Set back, as Main is shared by all tests.
                Main.ComboBox2.Text = "Code"
            End Sub)
    End Sub
End Class
