''' <summary>
''' Replaces one of four 16-glyph lines in a model font file with glyphs from the current font, then
''' rewrites that file as hex source text. The constructor and Button1 pick the file name, tN.mod,
''' the same way from the glyph width ncol and height nstr. Button1 loads the file, can back it up,
''' re-encodes the font into layout 0 if another layout is active, and copies sixteen fixed glyphs
''' through copymove. It then writes fntres out and restores the earlier layout. State passes
''' through module-level variables and Form1's controls, and copymove needs the caller to set simb1
''' first.
''' </summary>
Public Class Form5


    Public Sub New()

        ' Этот вызов является обязательным.
        InitializeComponent()

        ' Добавьте все инициализирующие действия после вызова InitializeComponent().
        If ncol = 6 Then tex1 = "t0"
        If ncol = 8 Then tex1 = "t1"
        If ncol = 12 Then tex1 = "t2"
        If ncol = 16 Then
            If nstr = 16 Then
                tex1 = "t3"
            Else
                tex1 = "t4"
            End If
        End If
        If ncol = 24 Then tex1 = "t5"
        If ncol = 32 Then tex1 = "t6"
        If ncol = 40 Then tex1 = "t7"
        If ncol = 48 Then tex1 = "t8"
        tex1 = tex1 + ".mod"
        ' Chr(13) breaks the label text into three lines that name the target file.
        tex = "Будет выполнена замена указанной ниже строки" & Chr(13)
        tex = tex + "в файле моделей " + tex1 + " на сформированную из " & Chr(13)
        tex = tex + "символов текущего шрифта."
        Label1.Text = tex
        ' The backup copy is on by default, and the line number must be typed in.
        CheckBox1.Checked = True
        TextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Closes the window without touching the model file.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close() : Me.Dispose()
    End Sub

    ''' <summary>
    ''' Performs the replacement; on an invalid line number it returns before any file is read,
    ''' copied or written.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Recomputes the file name with the constructor's mapping and keeps it in filemod, because
        ' tex1 is reused as a scratch string further down.
        If ncol = 6 Then tex1 = "t0"
        If ncol = 8 Then tex1 = "t1"
        If ncol = 12 Then tex1 = "t2"
        If ncol = 16 Then
            If nstr = 16 Then
                tex1 = "t3"
            Else
                tex1 = "t4"
            End If
        End If
        If ncol = 24 Then tex1 = "t5"
        If ncol = 32 Then tex1 = "t6"
        If ncol = 40 Then tex1 = "t7"
        If ncol = 48 Then tex1 = "t8"
        tex1 = tex1 + ".mod"
        filemod = tex1
        ' Only line numbers 0 to 3 pass, matching the 64 glyphs (four lines of 16) that are
        ' written back later.
        If TextBox1.Text = "" Or Not IsNumeric(TextBox1.Text) Or Val(TextBox1.Text) < 0 Or Val(TextBox1.Text) > 3 Then
            MsgBox("Недопустимый номер строки!")
            Exit Sub
        End If
        modline = Val(TextBox1.Text)

        ' Clears all 21504 entries of fntres before the model file is loaded.
        For i = 0 To 21503
            fntres(i) = 0
        Next
        f = FreeFile()
        tex = Application.StartupPath
        tex = tex + "\Model\" + Trim(tex1)
        LoadModel(sintax, tex, f)
        j = cb * 63
        ' The backup name is the first two characters of the file name, so t3.mod is copied to
        ' t3.old in the same Model folder, overwriting any earlier backup.
        If CheckBox1.Checked Then
            tex = Application.StartupPath
            tex1 = tex & "\Model\" + filemod
            tex4 = Microsoft.VisualBasic.Left(filemod, 2) & ".old"
            tex4 = tex + "\Model\" + tex4
            My.Computer.FileSystem.CopyFile(tex1, tex4, True)
        End If
        ' copymove and its bit shifts expect glyph bytes in layout 0, so when another layout
        ' (razv) is active all 256 glyphs are re-encoded into layout 0 first; saverazv remembers
        ' the layout to restore afterwards.
        saverazv = razv
        If razv <> 0 Then
            memsimb = simb
            newrazv = 0
            massimb_off(resimb, clik, oldcenter)
            simb = 0
            ' For each glyph, showsimb is called, its cb bytes in fnt are zeroed, and they are
            ' rebuilt from the clr pixel array, nstr rows of ncol pixels.
            Do
                sb = simb * cb
                nb = sb
                showsimb(sb, cb, simb, ncol, nstr, razv)
                x = sb + cb - 1
                For i = sb To x
                    fnt(i) = 0
                Next
                x1 = ncol - 1
                j = 0
                y1 = nstr
                i = 0
                Do
                    j = i + x1
                    For index = i To j
                        ' Layouts 0 and 1 pack 8 vertical pixels per byte, one byte per column in
                        ' each 8-row band, using bit y or bit 7-y. The other layouts pack 8
                        ' horizontal pixels per byte, ncol/8 bytes per row. Example, layout 0 with
                        ' ncol 8: index 19 gives k 0, l 19, y 2, offs 3, so the pixel at row 2,
                        ' column 3 adds 4 to byte sb+3.
                        Select Case newrazv
                            Case 0
                                k = index \ (ncol * 8)
                                l = index - k * ncol * 8
                                y = l \ ncol
                                offs = l Mod ncol
                                nb1 = k * ncol + offs
                                nb = sb + nb1
                                If clr(index) Then fnt(nb) = fnt(nb) + 2 ^ y
                            Case 1
                                k = index \ (ncol * 8)
                                l = index - k * ncol * 8
                                y = l \ ncol
                                offs = l Mod ncol
                                nb1 = k * ncol + offs
                                nb = sb + nb1
                                If clr(index) Then fnt(nb) = fnt(nb) + 2 ^ (7 - y)
                            Case 2
                                l = index \ ncol
                                x = index Mod ncol
                                k = x \ 8
                                x = index Mod 8
                                ' In layout 2 the leftmost pixel of each byte is bit 7, while Case
                                ' Else uses bit 0 for it.
                                x = 7 - x
                                offs = ncol / 8 * l + k
                                nb = sb + offs
                                If clr(index) Then fnt(nb) = fnt(nb) + 2 ^ x
                            Case Else
                                l = index \ ncol
                                x = index Mod ncol
                                k = x \ 8
                                x = index Mod 8
                                offs = ncol / 8 * l + k
                                nb = sb + offs
                                If clr(index) Then fnt(nb) = fnt(nb) + 2 ^ x
                        End Select
                    Next
                    i = i + ncol
                    y1 = y1 - 1
                Loop Until y1 <= 0
            simb = simb + 1 : Loop Until simb > 255
            razv = newrazv
        End If

        'заменяем строку в файле моделей
        simb = 0
        simb1 = 0 + modline * 16
        copymove(simb, cb, ncol, nstr)
        simb = 5 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 6 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 15 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 16 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 17 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 18 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 19 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 33 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 34 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 35 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 36 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 160 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 161 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 162 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)
        simb = 163 : simb1 = simb1 + 1
        copymove(simb, cb, ncol, nstr)

        'сохраняем в файл моделей
        xx = 0 : yy = 63
        ' All 64 glyphs are written, cb*64 bytes. x1 is the index of the last byte on each text
        ' line: 6 bytes per line when cb is 6 or 12, otherwise 8.
        lfil = cb * 64
        If cb = 6 Or cb = 12 Then
            x1 = 5
        Else
            x1 = 7
        End If
        f = FreeFile()
        tex = Application.StartupPath
        tex = tex + "\Model\" + Trim(filemod) ' файл знакогенератора для 256 ячеек
        fileN = tex
        FileOpen(f, fileN, OpenMode.Output) 'открытие файла.
        ' The statement prefix and hex notation come from Form1's combo boxes; if no item matches,
        ' lang and tex3 keep their previous values.
        If Form1.ComboBox2.Text = "Data code" Then lang = "Data "       '  db или другой..
        If Form1.ComboBox2.Text = ".Db code" Then lang = ".db "
        If Form1.ComboBox2.Text = "Code" Then lang = ""
        '
        i = 0 : j = 0
        If Form1.ComboBox3.Text = "0xNN" Then tex3 = "0x"
        If Form1.ComboBox3.Text = "&hNN" Then tex3 = "&h"
        If Form1.ComboBox3.Text = "$NN" Then tex3 = "$"
        If Form1.ComboBox3.Text = "#NN" Then tex3 = "#"
        Do
            If j = 0 Then tex = lang Else tex = ""
            ' Each byte becomes two hex digits. In the NNh format, values above 153 get an extra
            ' leading 0 and an h suffix; the other formats put tex3 in front.
            If fntres(i) > 15 Then tex1 = Hex(fntres(i)) Else tex1 = "0" + Hex(fntres(i))
            If Form1.ComboBox3.Text = "NNh" Then
                If fntres(i) > 153 Then tex1 = "0" + tex1
                tex1 = tex1 + "h"
            Else
                tex1 = tex3 + tex1
            End If
            tex = tex + tex1
            ' After x1+1 bytes the line ends with CR LF; otherwise a comma follows the byte.
            If j = x1 Then Print(f, tex, Chr(13) + Chr(10)) Else Print(f, tex + ",")
            i = i + 1
            ' lfil counts the bytes left. At the last one the file is closed, nosave is cleared,
            ' and Form1.text1 cells 0 to 63 are set to regular Arial 12.
            If lfil = 1 Then
                FileClose(f)
                nosave = 0 'редактирования нет
                For i = xx To yy
                    Form1.text1(i).Font = New Font("Arial", 12, FontStyle.Regular)
                Next
                Exit Do
            End If
            j = j + 1
            If j = x1 + 1 Then j = 0
            lfil = lfil - 1
        Loop

        ' When another layout was active before, every glyph is re-encoded from layout 0 back into
        ' saverazv with the same per-glyph loop. The selection then returns to glyph 0, or 32 when
        ' tipZG is "Сокращенный"; cell memsimb turns white, the new cell turns red, and the glyph
        ' is redrawn.
        newrazv = saverazv 'если раньше был режим развертки
        If razv <> saverazv Then  'был режим развертки значит теперь = выключен
            simb = 0
            Do
                sb = simb * cb
                nb = sb
                showsimb(sb, cb, simb, ncol, nstr, razv)
                x = sb + cb - 1
                For i = sb To x
                    fnt(i) = 0
                Next
                x1 = ncol - 1
                j = 0
                y1 = nstr
                i = 0
                Do
                    j = i + x1
                    For index = i To j
                        Select Case newrazv
                            Case 0
                                k = index \ (ncol * 8)
                                l = index - k * ncol * 8
                                y = l \ ncol
                                offs = l Mod ncol
                                nb1 = k * ncol + offs
                                nb = sb + nb1
                                If clr(index) Then fnt(nb) = fnt(nb) + 2 ^ y
                            Case 1
                                k = index \ (ncol * 8)
                                l = index - k * ncol * 8
                                y = l \ ncol
                                offs = l Mod ncol
                                nb1 = k * ncol + offs
                                nb = sb + nb1
                                If clr(index) Then fnt(nb) = fnt(nb) + 2 ^ (7 - y)
                            Case 2
                                l = index \ ncol
                                x = index Mod ncol
                                k = x \ 8
                                x = index Mod 8
                                x = 7 - x
                                offs = ncol / 8 * l + k
                                nb = sb + offs
                                If clr(index) Then fnt(nb) = fnt(nb) + 2 ^ x
                            Case Else
                                l = index \ ncol
                                x = index Mod ncol
                                k = x \ 8
                                x = index Mod 8
                                offs = ncol / 8 * l + k
                                nb = sb + offs
                                If clr(index) Then fnt(nb) = fnt(nb) + 2 ^ x
                        End Select
                    Next
                    i = i + ncol
                    y1 = y1 - 1
                Loop Until y1 <= 0
            simb = simb + 1 : Loop Until simb > 255
            simb = 0
            If tipZG = "Сокращенный" Then simb = 32
            oldsimb = memsimb
            Form1.text1(oldsimb).BackColor = Color.White
            Form1.text1(simb).BackColor = Color.Red
            razv = newrazv
            sb = simb * cb
            nb = sb
            newhist(cb, sb, hp)
            showsimb(sb, cb, simb, ncol, nstr, razv)
        End If
        MsgBox("Файл моделей обновлен.")
        Me.Close() : Me.Dispose()
    End Sub
    '---------------------------------------------

    Private Sub copymove(ByVal simb, ByVal cb, ByVal ncol, ByVal nstr)
        ' Example with cb 8: simb 5 reads fnt bytes 296 to 303 into slot simb1.
        sbin = (simb + 32) * cb 'адрес входного символа
        sbout = simb1 * cb      'адрес выхода
        For i = 0 To cb - 1
            fntres(sbout + i) = fnt(sbin + i) 'копируем строку
        Next
        ' While the first byte of every band is zero, each band shifts one byte toward its start
        ' and its last byte becomes 0. There are at most ncol-1 shifts, so an empty glyph still
        ' ends; GoTo 1 leaves as soon as a nonzero byte is found.
        l = 1
        Do
            If l > ncol - 1 Then Exit Do   'проверка на пустой столбец сдвига
            nb1 = sbout
            ' The glyph has nstr/8 bands, and bytes of the same column sit ncol apart.
            nb2 = nb1 + (nstr / 8 - 1) * ncol
            For i = nb1 To nb2 Step ncol
                If fntres(i) > 0 Then GoTo 1
            Next
            nb2 = nb1 + ncol - 2      'сдвигаем строку (заполняем пустоты)
            For j = 1 To nstr / 8
                For i = nb1 To nb2
                    fntres(i) = fntres(i + 1)
                Next
                fntres(i) = 0     'забиваем последний 0
                nb1 = nb1 + ncol
                nb2 = nb2 + ncol
            Next
            l = l + 1
        Loop
1:
        ' The bit shift repeats up to nstr times and stops as soon as any byte in the last band,
        ' the final ncol bytes of the glyph, has bit 7 set, because that bit would be dropped by
        ' the next shift.
        For k = 0 To nstr - 1                           ' сдвигаем вверх
            nb2 = sbout + cb - 1
            nb1 = nb2 - (ncol - 1)
            For i = nb1 To nb2
                If fntres(i) > 127 Then Exit Sub      'проверяем,
            Next                                    'нужно ли сдвигать строку "0"
            vbyt = nstr / 8
            j = sbout
            nb = j                                  'сдвигаем в скользящий массив всю строку
            For i = 0 To ncol - 1
                nb1 = sbout + i
                nb = nb1
                colon = ""
                ' colon collects the column's bits most significant first, with later bands put in
                ' front, so for nstr 16 it reads band 1 bits and then band 0 bits.
                For l = 1 To vbyt

                    tex = ""                        'формируем строку colon
                    m = fntres(nb)
                    If (m And 128) = 128 Then tex = tex + "1" Else tex = tex + "0"
                    If (m And 64) = 64 Then tex = tex + "1" Else tex = tex + "0"
                    If (m And 32) = 32 Then tex = tex + "1" Else tex = tex + "0"
                    If (m And 16) = 16 Then tex = tex + "1" Else tex = tex + "0"
                    If (m And 8) = 8 Then tex = tex + "1" Else tex = tex + "0"
                    If (m And 4) = 4 Then tex = tex + "1" Else tex = tex + "0"
                    If (m And 2) = 2 Then tex = tex + "1" Else tex = tex + "0"
                    If (m And 1) = 1 Then tex = tex + "1" Else tex = tex + "0"

                    colon = tex + colon
                    nb = nb + ncol
                Next
                ' Dropping the first character and appending "0" shifts the whole column by one
                ' bit: each byte moves toward bit 7, and a band's bit 7 carries into bit 0 of the
                ' next band. Example with nstr 16, band 0 = 128, band 1 = 0: "0000000010000000"
                ' becomes "0000000100000000", giving band 1 = 1 and band 0 = 0.
                colonout = Microsoft.VisualBasic.Right(colon, nstr - 1) + "0" 'со сдвигом вверх
                k1 = Len(colonout)
                ' Writing starts at the last band and steps back by ncol, mirroring the order in
                ' which colon was built.
                nb = nb1 + cb - ncol
                For j = 1 To k1 Step 8
                    tex = Mid(colonout, j, 8)
                    byt = 0
                    If Mid(tex, 1, 1) = "1" Then byt = byt + 128
                    If Mid(tex, 2, 1) = "1" Then byt = byt + 64
                    If Mid(tex, 3, 1) = "1" Then byt = byt + 32
                    If Mid(tex, 4, 1) = "1" Then byt = byt + 16
                    If Mid(tex, 5, 1) = "1" Then byt = byt + 8
                    If Mid(tex, 6, 1) = "1" Then byt = byt + 4
                    If Mid(tex, 7, 1) = "1" Then byt = byt + 2
                    If Mid(tex, 8, 1) = "1" Then byt = byt + 1

                    fntres(nb) = byt                    'загружаем в модели
                    nb = nb - ncol
                Next
            Next
        Next

    End Sub

End Class
