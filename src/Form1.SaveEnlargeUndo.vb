' Saves the font's glyph bytes from the fnt array, and handles the buttons for enlarging, undo,
' redo and model-file building. Button23_Click takes the character range xx..yy and the byte count
' lfil from ComboBox1. It then follows one of three paths: a model file when tipZG is "Модель", an
' Intel HEX file when TextBox5 is shown, or a text listing of hex bytes otherwise.
' ComboBox1_TextChanged and ComboBox2_TextChanged only toggle which range and address inputs are
' visible, and Button23_Click reads that visibility to pick its path. The other handlers call
' massimb_off before passing the shared glyph state to resizefont, undo or redo, or before opening
' Form5.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its text chooses the prefix written before each listing line (Data, .db or none), and its
    ''' "Intel HEX" entry switches Button23_Click to hex record output.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Its text sets how each byte is written: with a prefix 0x, &amp;h, $ or #, or in the NNh
    ''' suffix form.
    ''' </summary>
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    ''' <summary>
    ''' Writes lfil = (yy - xx + 1) * cb bytes starting at fnt(xx * cb), so characters are stored
    ''' back to back with cb bytes each. A bad custom range jumps to 400 and a bad start address
    ''' jumps to 401.
    ''' </summary>
    Private Sub Button23_Click(sender As System.Object, e As System.EventArgs) Handles Button23.Click
        xx = 0
        yy = 255
        ' Model mode ignores the range choices and always saves characters 0..63 through label
        ' 104.
        If tipZG = "Модель" Then
            GoTo 104
        End If
        If ComboBox1.Text = "Полный" Then
            lfil = cb * 256
            xx = 0
            yy = 255
        End If
        ' Example: cb = 8 gives 224 * 8 = 1792 bytes for characters 32..255.
        If ComboBox1.Text = "Сокращенный" Then
            lfil = cb * 224
            xx = 32
            yy = 255
        End If
        If ComboBox1.Text = "Кириллица" Then
            lfil = cb * 64
            xx = 192
            yy = 255
        End If
        If ComboBox1.Text = "Произвольный" Then
            If Not IsNumeric(TextBox3.Text) Or Not IsNumeric(TextBox4.Text) Then GoTo 400
            xx = Val(TextBox3.Text)
            yy = Val(TextBox4.Text)
            ' A custom range needs 0 <= xx < yy <= 255, so a single-character range is rejected.
            If xx >= yy Then GoTo 400
            If xx < 0 Or xx > 255 Or yy > 255 Then GoTo 400
            ' The count is inclusive: xx = 32, yy = 127, cb = 8 gives 1016 - 256 + 8 = 768 bytes,
            ' which is 96 characters.
            lfil = yy * cb - xx * cb + cb
        End If
        ' When frm is "Модель", any range chosen above is replaced with 0..63, and inversion is
        ' cleared so the bytes are saved uninverted.
        If frm = "Модель" Then
            xx = 0
            yy = 63
            lfil = yy * cb - xx * cb + cb
            CheckBox1.Checked = False
            pos = True
        End If
        ' TextBox5 is visible only while ComboBox2 shows "Intel HEX", so its visibility selects
        ' the hex record path.
        If TextBox5.Visible Then GoTo 203               'файл моделей или знакогенератора
        ' x1 is the last column index of a listing line: 6 bytes per line for 6- or 12-byte
        ' characters and 8 otherwise, so each line holds one character or half of one.
        If cb = 6 Or cb = 12 Then
            x1 = 5
        Else
            x1 = 7
        End If
        f = FreeFile()
        If frm = "Модель" Then  'только 1 экземп знакоген
            SaveFileDialog1.InitialDirectory = Application.StartupPath & "\Model"
        Else
            SaveFileDialog1.InitialDirectory = Application.StartupPath & "\Fonts"
        End If
        lang = ""
        If ComboBox2.Text = "Data code" Then lang = "Data "
        If ComboBox2.Text = ".Db code" Then lang = ".db "
        If ComboBox2.Text = "Code" Then lang = ""
        ' Default name example: ncol = 8, nstr = 8, razv = 0, no inversion and the full range give
        ' Font08x08v1pFULL; razv values 2 and 3 give h1 and h2.
        tex4 = "Font"
        If ncol < 10 Then
            tex1 = "0" & ncol
        Else
            tex1 = ncol
        End If
        tex4 = tex4 & tex1 & "x"
        If nstr < 10 Then
            tex1 = "0" & nstr
        Else
            tex1 = nstr
        End If
        tex4 = tex4 & tex1
        If razv < 2 Then
            tex4 = tex4 & "v" & Trim(Str(razv + 1))
        Else
            tex4 = tex4 & "h" & Trim(Str(razv - 1))
        End If
        If CheckBox1.Checked = False Then
            tex4 = tex4 & "p"
        Else
            tex4 = tex4 & "n"
        End If
        ' The range suffix follows xx and yy: LAT for any range ending below 192 and RUS for one
        ' starting at 192, while the reduced 32..255 range gets no suffix.
        If xx = 0 And yy = 255 Then tex4 = tex4 & "FULL"
        If yy < 192 Then tex4 = tex4 & "LAT"
        If xx = 192 Then tex4 = tex4 & "RUS"
        If frm = "Модель" Then
            SaveFileDialog1.FileName = filemod
            tex2 = "Файлы моделей(*.mod*)|*.mod*"
        Else
            tex2 = "Файлы знакогенератора(*.fnt)|*.fnt|Файлы знакогенератора(*.hex)|*.hex|Все файлы(*.*)|*.*"
            SaveFileDialog1.FileName = tex4
        End If
        SaveFileDialog1.Filter = tex2
        SaveFileDialog1.Title = "Сохранить знакогенератор как..."
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            f = FreeFile()
            tex = ""
            fileN = SaveFileDialog1.FileName
            fileload = fileN
        Else
            Exit Sub
        End If
        If fileload = "" Then Exit Sub
        FileOpen(f, fileN, OpenMode.Output)
        If ComboBox2.Text = "Data code" Then lang = "Data "
        If ComboBox2.Text = ".Db code" Then lang = ".db "
        If ComboBox2.Text = "Code" Then lang = ""
        i = xx * cb
        j = 0
        If ComboBox3.Text = "0xNN" Then tex3 = "0x"
        If ComboBox3.Text = "&hNN" Then tex3 = "&h"
        If ComboBox3.Text = "$NN" Then tex3 = "$"
        If ComboBox3.Text = "#NN" Then tex3 = "#"
        ' Each pass writes fnt(i) as two hex digits, ending the line after column x1 and otherwise
        ' adding a comma. The loop needs lfil of at least 1 and stops after writing the byte when
        ' lfil is 1.
        Do
            If j = 0 Then 'вывод строк кода
                tex = lang
            Else
                tex = ""
            End If
            ' With CheckBox1 checked the byte is written inverted; the second Not after formatting
            ' restores fnt(i), so saving does not change the font data.
            If CheckBox1.Checked Then fnt(i) = Not (fnt(i))
            If fnt(i) > 15 Then
                tex1 = Hex(fnt(i))
            Else
                tex1 = "0" + Hex(fnt(i))
            End If
            If ComboBox3.Text = "NNh" Then
                ' Values above &H99 get a leading zero, so &HC3 is written as 0C3h.
                If fnt(i) > &H99 Then tex1 = "0" & tex1
                tex1 = tex1 & "h"
            Else
                tex1 = tex3 & tex1
            End If
            If CheckBox1.Checked Then fnt(i) = Not (fnt(i))
            tex = tex & tex1
            If j = x1 Then
                Print(f, tex, vbNewLine)
            Else
                Print(f, tex + ",")
            End If
            i = i + 1
            If lfil = 1 Then Exit Do
            j = j + 1
            If j = x1 + 1 Then
                j = 0
            End If
            lfil = lfil - 1
        Loop
        FileClose(f)
        nosave = 0
        ' After saving, nosave is cleared and the character cells of the saved range go back to
        ' the regular Arial 12 font.
        For i = xx To yy
            text1(i).Font = New Font("Arial", 12, FontStyle.Regular)
        Next
        CheckBox1.Visible = True
        Exit Sub
400:
        MsgBox("Некорректно задана область вывода!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Ошибка!")
        Exit Sub
401:
        tex2 = "Начальный адрес вводится в десятичном или шестнадцатиричном"
        tex2 = tex2 + " виде в диапазоне значений 0...32767. Повторите ввод."
        MsgBox(tex2, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Ошибка!")
        Exit Sub
203:    'файл для прошивки *.hex
        ' addrhex receives tex4 and adr; afterwards a zero adr or a non-numeric tex4 is treated as
        ' an invalid start address and reported through label 401.
        addrhex(tex4, adr)
        If adr = 0 Then GoTo 401
        If IsNumeric(tex4) = False Then GoTo 401
        adr = Val(tex4)
        If adr < 0 Or adr > 32767 Then GoTo 401
        ' The start address is padded to four hex digits and appended to the default name, so adr
        ' = 4096 gives -1000H.
        tex = Hex(adr)
        If Len(tex) = 1 Then
            tex = "000" & tex
        ElseIf Len(tex) = 2 Then
            tex = "00" & tex
        ElseIf Len(tex) = 3 Then
            tex = "0" & tex
        End If
        tex = tex + "H"
        f = FreeFile()
        SaveFileDialog1.InitialDirectory = Application.StartupPath & "\Fonts"
        lang = ""
        tex2 = "Знакогенератор (hex-код) |*.hex"
        SaveFileDialog1.Filter = tex2
        tex4 = "Font"
        If ncol < 10 Then
            tex1 = "0" & ncol
        Else
            tex1 = ncol
        End If
        tex4 = tex4 & tex1 & "x"
        If nstr < 10 Then
            tex1 = "0" & nstr
        Else
            tex1 = nstr
        End If
        tex4 = tex4 & tex1
        If razv < 2 Then
            tex4 = tex4 & "v" & Trim(Str(razv + 1))
        Else
            tex4 = tex4 & "h" & Trim(Str(razv - 1))
        End If
        If CheckBox1.Checked = False Then
            tex4 = tex4 & "p"
        Else
            tex4 = tex4 & "n"
        End If
        If xx = 0 And yy = 255 Then tex4 = tex4 & "FULL"
        If yy < 192 Then tex4 = tex4 & "LAT"
        If xx = 192 Then tex4 = tex4 & "RUS"
        tex4 = tex4 & "-" & tex
        SaveFileDialog1.FileName = tex4
        SaveFileDialog1.Title = "Сохранить знакогенератор как..."
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            f = FreeFile()
            tex = ""
            fileN = SaveFileDialog1.FileName
            fileload = fileN
        Else
            Exit Sub
        End If
        If fileload = "" Then Exit Sub
        FileOpen(f, fileN, OpenMode.Output)
        istart = xx * cb
201:    'выполняем пока есть что-то в осн коде
        ' Label 201 writes one data record per pass until lfil reaches 0, then writes the Intel
        ' HEX end-of-file record and closes the file at 105.
        If lfil = 0 Then            'ищем конец файла
            tex = ":00000001FF"
            Print(f, tex)
            GoTo 105
        End If
        tex = Hex(adr)              ''подготовка начальных параметров
        If Len(tex) = 1 Then
            tex = "000" & tex
        ElseIf Len(tex) = 2 Then
            tex = "00" & tex
        ElseIf Len(tex) = 3 Then
            tex = "0" & tex
        End If
        ' A record holds at most 16 bytes, so 40 remaining bytes give records of 16, 16 and 8.
        If lfil > 15 Then
            zz = 16
        Else
            zz = lfil
        End If
        tex1 = Hex(zz)
        If Len(tex1) = 1 Then tex1 = "0" & tex1
        ' The header text is the byte count, the four-digit address and record type 00 (data); 16
        ' bytes at 1000h give 10100000.
        tex = tex1 & tex & "00"
        m4 = ""
        ks = 0
        ' Inverted output applies Not to a copy, so fnt stays untouched, and ks keeps a running
        ' sum of the data bytes modulo 256.
        For j = istart To istart + zz - 1     'цикл считывания байт
            If CheckBox1.Checked Then
                i = Not (fnt(j))
            Else
                i = fnt(j)
            End If
            If i > 15 Then
                tex1 = Hex(i)
            Else
                tex1 = "0" & Hex(i)
            End If
            m4 = m4 & tex1
            If ks + i > 255 Then
                ks = ks + i - 256
            Else
                ks = ks + i
            End If
        Next

        ' The four header bytes (count, address high, address low, type) are parsed back from tex
        ' and added to the same sum.
        M3 = Mid(tex, 1, 2)
        i = "&H" & M3                              'список контр.суммы
        If ks + i > 255 Then
            ks = ks + i - 256
        Else
            ks = ks + i
        End If
        M3 = Mid(tex, 3, 2)
        i = "&H" & M3
        If ks + i > 255 Then
            ks = ks + i - 256
        Else
            ks = ks + i
        End If
        M3 = Mid(tex, 5, 2)
        i = "&H" & M3
        If ks + i > 255 Then
            ks = ks + i - 256
        Else
            ks = ks + i
        End If
        M3 = Mid(tex, 7, 2)
        i = "&H" & M3
        If ks + i > 255 Then
            ks = ks + i - 256
        Else
            ks = ks + i
        End If
        ' Complementing and adding one gives the two's complement of the byte sum, as Intel HEX
        ' requires, and a sum of 0 stays 0. Example: count 02, address 0000 and data 01 02 sum to
        ' 5, giving the record :020000000102FB.
        ks = Not (ks)  'контрольная сумма готова
        If ks = 255 Then
            ks = 0
        Else
            ks = ks + 1
        End If
        tex1 = Hex(ks)
        If Len(tex1) = 1 Then tex1 = "0" & tex1
        tex = ":" & tex & m4 & tex1
        Print(f, tex, vbNewLine)
        ' The counters move together: lfil shrinks by the record size while adr and the source
        ' index istart grow by it.
        lfil = lfil - zz
        adr = adr + zz
        istart = istart + zz
        GoTo 201                '	    выполняем пока есть что-то в осн коде
104:
        ' Model saving always writes the first 64 characters and resets xx and yy, so the font
        ' reset loop after 105 covers 0..63.
        xx = 0                  'сбросим значения xx,yy на исходные (с учетом алф)
        yy = 63
        lfil = cb * 64
        If cb = 6 Or cb = 12 Then
            x1 = 5
        Else
            x1 = 7
        End If
        f = FreeFile()
        'сохраняем текущую модель (берем путь и имя)
        tex = Application.StartupPath
        ' The model file under StartupPath\Model named by filemod is opened for output directly,
        ' with no save dialog, inversion, prefix or format choice.
        tex = tex & "\Model\" & Trim(filemod)
        fileN = tex
        FileOpen(f, fileN, OpenMode.Output)
        lang = ""
        tex3 = "&h"
        i = 0
        j = 0
        Do
            If j = 0 Then
                tex = lang
            Else
                tex = ""
            End If
            If fnt(i) > 15 Then
                tex1 = Hex(fnt(i))
            Else
                tex1 = "0" & Hex(fnt(i))
            End If
            tex1 = tex3 & tex1
            tex = tex & tex1
            If j = x1 Then
                Print(f, tex, vbNewLine)
            Else
                Print(f, tex + ",")
            End If
            i = i + 1
            ' The confirmation appears only after the last byte is written, and then control falls
            ' through to 105 to close the file.
            If lfil = 1 Then
                tex = "Файл моделей " & filemod & " сохранен."
                MsgBox(tex, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Информация")
                Exit Do
            End If
            j = j + 1
            If j = x1 + 1 Then
                j = 0
            End If
            lfil = lfil - 1
        Loop
105:
        FileClose(f)
        nosave = 0
        For i = xx To yy
            text1(i).Font = New Font("Arial", 12, FontStyle.Regular)
        Next
    End Sub

    ''' <summary>
    ''' Any range change resets the custom bounds to 0 and 255, and only "Произвольный" shows the
    ''' fields that Button23_Click reads for xx and yy.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.TextChanged
        TextBox3.Text = "0"
        TextBox4.Text = "255"
        If ComboBox1.Text = "Произвольный" Then
            Label10.Visible = True
            Label11.Visible = True
            Label12.Visible = True
            TextBox3.Visible = True
            TextBox4.Visible = True
        Else
            Label10.Visible = False
            Label11.Visible = False
            Label12.Visible = False
            TextBox3.Visible = False
            TextBox4.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox5 holds the start address text that Button23_Click passes to addrhex.
    ''' </summary>
    Private Sub ComboBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox2.TextChanged
        If ComboBox2.Text = "Intel HEX" Then
            Label14.Visible = True
            TextBox5.Visible = True
        Else
            Label14.Visible = False
            TextBox5.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Model images cannot be enlarged. Otherwise massimb_off runs before Form4, and the cursor
    ''' shows AppStarting while resizefont rebuilds the glyph data from the values Form4 set.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        If tipZG = "Модель" Then
            tex = "Попытка увеличения размера шрифта" & Chr(13)
            tex = tex & "образа файла моделей. Операция отменена."
            MsgBox(tex, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Запрещено!")
            Exit Sub
        End If
        massimb_off(resimb, clik, oldcenter)
        Form4.ShowDialog(Me)                    ' ввод ncolout,ncolin,razv,nstr,nstrin,nstrout
        Me.Cursor = Cursors.AppStarting
        resizefont(ncol, nstr, ncolin, nstrin, ncolout, nstrout, razv, cb, cbin, cbout)
        'результат изменений в ncolout,nstrout,cb,simb,fnt,sb
        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' As with the other edit commands, massimb_off runs before undo receives sb, cb, simb, ncol,
    ''' nstr and razv.
    ''' </summary>
    Private Sub Button20_Click(sender As System.Object, e As System.EventArgs) Handles Button20.Click
        massimb_off(resimb, clik, oldcenter)
        undo(sb, cb, simb, ncol, nstr, razv)
    End Sub

    ''' <summary>
    ''' Mirrors Button20_Click, calling redo with the same arguments after massimb_off.
    ''' </summary>
    Private Sub Button21_Click(sender As System.Object, e As System.EventArgs) Handles Button21.Click
        massimb_off(resimb, clik, oldcenter)
        redo(sb, cb, simb, ncol, nstr, razv)
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If tipZG = "Модель" Then
            tex = "Файл моделей не может быть" & Chr(13)
            tex = tex & "использован для самообновления."
            MsgBox(tex, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Запрещено!")
            Exit Sub
        End If
        ' If any of the flags cf, la, ru or zn is False, the user is warned and may stop; only a
        ' Yes answer, or no warning at all, reaches Form5.
        If cf = False Or la = False Or ru = False Or zn = False Then
            tex = "В текущем шрифте отсутствуют некоторые символы" & Chr(13)
            tex = tex & "необходимые для включения в файл моделей. Продолжить?"
            b = MsgBox(tex, vbCritical + vbQuestion + vbYesNo, "Внимание!")
            If b = vbNo Then Exit Sub
        End If
        Form5.ShowDialog(Me)
    End Sub
End Class
