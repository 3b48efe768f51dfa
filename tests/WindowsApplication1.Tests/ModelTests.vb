''' <summary>
''' Covers model files. Opening one switches the main window into model mode, and saving writes it
''' back. Form5 replaces a numbered model row with the current glyph after keeping a .old backup.
''' Closing with unsaved edits asks first. Each test keeps the model file's text and writes it back
''' in Finally, because the tests change the file on disk.
''' </summary>
Public Class ModelTests
    <Fact>
    Public Sub ModelFileOpensInModelModeAndIsSavedBack()
        Run(Sub()
                Dim original = IO.File.ReadAllText(OpenTests.ModelFile)
                Try
                    NewFont("8 x 8", 0)
                    nosave = 0
                    UseFile(Main.OpenFileDialog1, OpenTests.ModelFile)
                    ' This OK answers the message that names the recognised model file.
                    Reply(DialogResult.OK)
                    Click(Main.Button2)
                    Assert.StartsWith("Распознан файл моделей t1.mod.", Messages.Last())
                    Assert.Equal("Модель", tipZG)
                    Assert.False(Main.ComboBox1.Visible)
                    Assert.Equal(&H46, CInt(fnt(8)))
                    Pixel(0, 0)
                    Reply(DialogResult.OK)
                    Click(Main.Button23)
                    Assert.Equal("Файл моделей t1.mod сохранен.", Messages.Last())
                    ' The first saved value, &h01, carries the edit of pixel (0, 0).
                    Assert.StartsWith("&h01,&h00,", IO.File.ReadAllLines(OpenTests.ModelFile)(0))
                    NewFont("8 x 8", 0)
                    Main.ComboBox1.Text = "Полный"
                    ' After a new font, a save in Полный mode writes 256 lines again rather than
                    ' the model's rows.
                    Assert.Equal(256, IO.File.ReadAllLines(SaveTests.Save("after-model.fnt")).Length)
                Finally
                    IO.File.WriteAllText(OpenTests.ModelFile, original)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub ModelRowIsReplacedFromTheFontWithABackupAndABadRowRefused()
        Run(Sub()
                Dim original = IO.File.ReadAllText(OpenTests.ModelFile)
                Dim backup = Application.StartupPath & "\Model\t1.old"
                Try
                    NewFont("8 x 8", 0)
                    Click(Main.text1(65))
                    Pixel(2, 3)
                    cf = False
                    ' Yes answers the question asked before Form5 opens.
                    Reply(DialogResult.Yes)
                    Answer(Sub(f)
                               Dim d = DirectCast(f, Form5)
                               ' Both -1 and 4 are refused with a message while Form5 stays open.
                               ' Only 1, with CheckBox1 set, is accepted.
                               d.TextBox1.Text = "-1"
                               Click(d.Button1)
                               d.TextBox1.Text = "4"
                               Click(d.Button1)
                               d.TextBox1.Text = "1"
                               d.CheckBox1.Checked = True
                               Click(d.Button1)
                           End Sub)
                    ' The three OKs answer, in order, the two refusals and the final confirmation.
                    Reply(DialogResult.OK)
                    Reply(DialogResult.OK)
                    Reply(DialogResult.OK)
                    Click(Main.Button3)
                    Assert.Equal({"Недопустимый номер строки!", "Недопустимый номер строки!", "Файл моделей обновлен."}, Messages.Skip(Messages.Count - 3))
                    Assert.Equal(original, IO.File.ReadAllText(backup))
                    ' FreeFile supplies an unused file number for LoadModel, whose result is read
                    ' from fntres.
                    f = FreeFile()
                    LoadModel(sintax, OpenTests.ModelFile, f)
                    ' Row 1 lands at glyph slot 16 + 8 of 8-byte glyphs. Byte 8 still holds the
                    ' &H46 seen on opening, so the bytes outside the row are kept.
                    Assert.Equal({128, 0, 0, 0, 0, 0, 0, 0}, fntres.Skip((16 + 8) * 8).Take(8).Select(Function(v) CInt(v)))
                    Assert.Equal(&H46, CInt(fntres(8)))
                    ' After Form5 ends, by either button, the main window takes a real click again.
                    Dim pick = Sub(code As Integer)
                                   Dim p = Main.text1(code).PointToScreen(New Point(4, 4))
                                   ' A real mouse move and click at a screen point reaches the
                                   ' label only if the main window takes input again.
                                   Key("mousemove " & p.X & " " & p.Y & " click 1")
                                   Assert.Equal(code, simb)
                               End Sub
                    pick(66)
                    Dim row As String = Nothing
                    Reply(DialogResult.Yes)
                    Answer(Sub(f)
                               row = DirectCast(f, Form5).TextBox1.Text
                               Click(DirectCast(f, Form5).Button2)
                           End Sub)
                    Click(Main.Button3)
                    ' Form5 opens with an empty row field, not the 1 typed earlier.
                    Assert.Equal("", row)
                    pick(67)
                Finally
                    IO.File.WriteAllText(OpenTests.ModelFile, original)
                    ' The backup is deleted so that a later run starts without t1.old.
                    IO.File.Delete(backup)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub ModelUpdateFromAHorizontalFontGivesTheFontBackInItsLayout()
        Run(Sub()
                Dim model = Application.StartupPath & "\Model\t3.mod"
                Dim original = IO.File.ReadAllText(model)
                Try
                    NewFont("16 x 16", 3)
                    Click(Main.text1(65))
                    Pixel(10, 3)
                    Dim before = fnt.ToArray()
                    cf = True : la = True : ru = True : zn = True
                    Answer(Sub(f)
                               Dim d = DirectCast(f, Form5)
                               d.TextBox1.Text = "2"
                               d.CheckBox1.Checked = False
                               Click(d.Button1)
                           End Sub)
                    Reply(DialogResult.OK)
                    Click(Main.Button3)
                    ' After the update the font is back in its own layout: razv is still 3, and
                    ' every byte of fnt equals the copy taken before.
                    Assert.Equal(3, razv)
                    Assert.Equal(before, fnt)
                    f = FreeFile()
                    LoadModel(sintax, (model), f)
                    ' A 16 x 16 glyph takes 32 bytes; the replaced row is checked at offset 16 of
                    ' glyph slot 32 + 8.
                    Assert.Equal(128, CInt(fntres((32 + 8) * 32 + 16)))
                Finally
                    IO.File.WriteAllText(model, original)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub ClosingWithUnsavedChangesAsks()
        Run(Sub()
                NewFont("8 x 8", 0)
                Pixel(0, 0)
                Reply(DialogResult.No)
                Main.Close()
                Assert.Equal("Выход из программы приведет к потере" & Chr(13) & "несохраненных данных. Все равно выйти?", Messages.Last())
                ' Answering No keeps the program open.
                Assert.True(Main.Visible)
            End Sub)
    End Sub
End Class
