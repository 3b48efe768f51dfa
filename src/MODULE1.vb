Module Module1
    Public xsimb, ysimb, xoldsimb, yoldsimb, tempo As Integer 'позиция курсора на простом экране
    Public ncol, nstr As Integer
    Public loadtype As Integer 'формат загружаемого файла
    Public x, y, xi, yi, k As Integer ' рабочие переменные
    Public simb1 As Integer 'код выбираемого символа
    Public filelen As Integer 'длина загружаемого файла (отладка)
    Public testfnt As Integer 'просматриваемый тестовый шрифт при распознавании
    Public oldncol, oldnstr, simb11, simb12, simb21, simb22 As Integer
    Public adr, razv, tmp, FontNumber, sb, sb1, cb, nb, nb1, nb2, offs, ngt As Integer 'рабочие переменные
    Public newrazv As Integer 'состояние сохранения распознанного номера проекции
    Public vrt As Integer
    Public f, xx, yy, zz As Integer 'переменные циклов
    Public yL, zL, yR, zR, ts As Integer
    Public n, stepp, lim, dd, r, r2, i, j, l As Integer
    Public x1, y1, simb, oldsimb, x2, x3, xcur, ycur As Integer
    Public index, jold, startsimb, saverazv As Integer
    Public memsimb, jj, ii, ind, index1, stp, stpold, indold As Integer
    Public nstrin, ncolin, cbin, nstrout, ncolout, cbout As Integer
    Public sp, hp, itemp, penlast, p, indmax, oldcenter As Integer
    Public sbin, sbout, xn, xk, yn, yk, c, D, k1 As Integer
    Public resimb, nosave, nosavesimb, deltaStart, kf, lfil, istart As Integer
    Public sintax As Byte
    Public ks, ksline, kserror As Byte 'счетчики синтаксических ошибок
    Public clik As Byte
    Public m As Byte 'миганием курсора занято
    Public movie, vbit, modline, vbyt, nbit, byt, ntek, nstop, di, dj, perenos, z, summ As Byte
    Public b As Integer
    Public fileload As String 'имя загружаемого файла в рабочий банк ch.
    Public fileN As String 'тип (номер) генратора функции создания ch.
    Public m1, m2, M3, m4, temp, frm, tipZG As String
    Public tex, txt, tip, razvert, tex11, tex21, colon, colonout, Stroka, strokaout As String 'текстовые строки
    Public tex1, tex2, tex3, tex4, tex5, lang, filemod As String
    Public cf, la, ru, rl, zn, GenNull As Boolean 'модальности бит знакогенератора
    Public pos As Boolean
    Public recog As Boolean 'состояние сохранения распознанного модeля в файл
    Public newpos As Boolean 'состояние сохранения распознанной позиции модeля в файл
    Public oldgen As Boolean 'состояние ручного генератора на момент выполнения команды генерации
    Public oldpos As Boolean 'состояние позиционности ручного генератора на момент выполнения команды генерации
    Public verL, verR, verRL, vermax, equ, ver, dx, dy, kg, kv, jsingl As Single
    Public isingl, indn, indk As Single
    Public x5, x6 As Single 'рекомендуемая толщина штриха (от и до)
    ''' <summary>
    ''' fnt holds 84*1024 = 86016 bytes, which is exactly 256 glyphs of the largest cell, 48x56 =
    ''' 336 bytes each. The declared bound adds one extra element.
    ''' </summary>
    Public fnt(84 * 1024) As Byte 'знакогенератор в банке ch.
    Public fntin(84 * 1024) As Byte
    ''' <summary>
    ''' fntres holds 84*256 = 21504 bytes, which is 64 model slots of up to 336 bytes. CompSimb
    ''' reads slots simb1, simb1+16, +32 and +48, so slot numbers reach 63.
    ''' </summary>
    Public fntres(84 * 256) As Byte
    'описания знакогенератора:
    Public Simbol(72) As Byte ' рабочий массив набора байтов
    ''' <summary>
    ''' 2688 = 48*56, so clr has one flag per pixel of the largest cell, indexed as column +
    ''' row*ncol.
    ''' </summary>
    Public clr(2688) As Boolean 'набор битов - в банке ch1 (старое изображение на экране)
    Public oldcolor(2688) As Integer
    Public Mas(48, 56), MasMaster(48, 56) As Byte
    ''' <summary>
    ''' Equal(row, yy, testfnt). Rows 0..19 are single sample scores, rows 20..24 are the products
    ''' of the five sorted groups of four, and row 25 is the best of 20..24. yy 0..7 is newrazv*2,
    ''' plus 1 when pos is False. testfnt 0..8 is the model cell size.
    ''' </summary>
    Public Equal(26, 8, 8) As Single
    Public hist(5) As Byte
    Public fnthist(336, 5) As Byte
    Public attrhist(6, 4) As Integer
    Public masst(65535) As Integer 'временный номер найденного МВ элемент массива
    Public fntsimb(256) As Boolean
    'переменные цветов для программирования
    Public Col_blue As Integer = Color.Blue.ToArgb
    Public Col_red As Integer = Color.Red.ToArgb
    Public Col_yellow As Integer = Color.Yellow.ToArgb
    Public Col_cyan As Integer = Color.Cyan.ToArgb
    Public Col_magenta As Integer = Color.Magenta.ToArgb
    Public Col_white As Integer = Color.White.ToArgb
    Public Col_beige As Integer = Color.Beige.ToArgb
    ''' <summary>
    ''' Resets the whole table and the grid state, then calls fontDefolt and sets GenNull.
    ''' </summary>
    Public Sub cleargen()
        'очистка знакогенератора
        i = 0
        Do  'Формирование пустых шрифтов 
            fnt(i) = 0
            ' clr and oldcolor end at index 2688, so only the first 2689 positions are reset here.
            If i < 2689 Then
                clr(i) = False
                oldcolor(i) = Col_white
            End If
            i += 1
        Loop Until i > (84 * 1024 - 1) 'len fnt
        fontDefolt()
        GenNull = True
    End Sub
    ''' <summary>
    ''' Paints a blank cell: the bottom l rows and right k columns are yellow (the reserved zone),
    ''' the top y rows are beige, and the rest is white. It then zeros cb bytes of fnt starting at
    ''' sb.
    ''' </summary>
    Sub clearzm(ByVal sb, ByVal cb, ByVal ncol, ByVal nstr)
        ' процедура формирования пустого знакоместа и ОЧИСТКА в ОЗУ
        ' области раблочего знакогенератора --- пустое знакоместо со шрифтового поля рабочей строки
        ' и области простого генератора --- пустое знакоместо во всем поле (устанолка защищенной зоны)
        k = nstr * 0.12
        l = k
        y = (nstr - k) * 0.3
        ' For an 8-row cell the reserved zone is set to exactly one row and one column.
        If nstr = 8 Then
            k = 1 : l = 1
        End If
        For j = 0 To nstr - 1
            For i = 0 To ncol - 1
                x = i + j * ncol
                clr(x) = False
                If j > nstr - l - 1 Then
                    Form1.picture1(x).BackColor = Color.FromArgb(Col_yellow)
                    oldcolor(x) = Col_yellow
                ElseIf i > ncol - k - 1 Then
                    Form1.picture1(x).BackColor = Color.FromArgb(Col_yellow)
                    oldcolor(x) = Col_yellow
                Else
                    If j < y Then
                        Form1.picture1(x).BackColor = Color.FromArgb(Col_beige)
                        oldcolor(x) = Col_beige
                    Else
                        Form1.picture1(x).BackColor = Color.FromArgb(Col_white)
                        oldcolor(x) = Col_white
                    End If
                End If
            Next i
        Next j
        For i = sb To sb + cb - 1
            fnt(i) = 0
        Next i
    End Sub
    ''' <summary>
    ''' Paints the same blank cell as clearzm but leaves fnt unchanged. In both l follows k, so the
    ''' reserved bottom rows and right columns have equal width. Example with nstr = 24: k = l =
    ''' 2.88, which rounds to 3, and y = 21 * 0.3 = 6.3, which rounds to 6.
    ''' </summary>
    Sub clearpict(ByVal sb, ByVal cb, ByVal ncol, ByVal nstr)
        ' процедура формирования пустого знакоместа
        ' области простого генератора --- пустое знакоместо во всем поле (устанолка защищенной зоны)
        k = nstr * 0.12
        l = k
        y = (nstr - l) * 0.3
        If nstr = 8 Then
            k = 1 : l = 1
        End If
        For j = 0 To nstr - 1
            For i = 0 To ncol - 1
                x = i + j * ncol
                clr(x) = False
                If j > nstr - l - 1 Then
                    Form1.picture1(x).BackColor = Color.FromArgb(Col_yellow)
                    oldcolor(x) = Col_yellow
                ElseIf i > ncol - k - 1 Then
                    Form1.picture1(x).BackColor = Color.FromArgb(Col_yellow)
                    oldcolor(x) = Col_yellow
                Else
                    If j < y Then
                        Form1.picture1(x).BackColor = Color.FromArgb(Col_beige)
                        oldcolor(x) = Col_beige
                    Else
                        Form1.picture1(x).BackColor = Color.FromArgb(Col_white)
                        oldcolor(x) = Col_white
                    End If
                End If
            Next i
        Next j
    End Sub
    ''' <summary>
    ''' Draws glyph simb from fnt into the grid and records each bit in clr. razv picks the byte
    ''' layout; every layout starts at simb * cb.
    ''' </summary>
    Sub showsimb(ByVal sb, ByVal cb, ByVal simb, ByVal ncol, ByVal nstr, ByVal razv)
        'СЛУЖЕБНАЯ ПРОЦЕДУРА ФОРМИРОВАНИЯ ИЗОБРАЖЕНИЯ нужного знакоместа н экране
        'и занесения в массив ОЗУ clr
        Select Case razv
            Case 0
                ' Example: simb = 65 and cb = 32 put the glyph start at byte 2080.
                nb = simb * cb 'смотрим simb1
                'формирование
                'Равно
                k = (nstr / 8 - 1)
                For j = 0 To k
                    For i = 0 To ncol - 1
                        'i- столбцы, j - строки
                        nb1 = nb + (ncol * j) + i
                        bytetex(m, nb1)
                        'цикл по сайтам сверху вниз
                        For l = 0 To 7
                            x = i + (j * 8 + l) * ncol
                            ' tex is most significant bit first, so Mid(tex, 8 - l) puts bit 0 on
                            ' the top row.
                            If Mid(tex, 8 - l, 1) = "1" Then
                                ' A set bit over a yellow reserved cell shows red and elsewhere
                                ' shows blue. A clear bit restores the blank colour kept in
                                ' oldcolor.
                                If oldcolor(x) = Col_yellow Then
                                    Form1.picture1(x).BackColor = Color.FromArgb(Col_red) 'red
                                Else
                                    Form1.picture1(x).BackColor = Color.FromArgb(Col_blue) 'blue
                                End If
                                clr(x) = True
                            Else
                                Form1.picture1(x).BackColor = Color.FromArgb(oldcolor(x))
                                clr(x) = False
                            End If
                        Next l
                    Next i
                Next j

            Case 1
                nb = simb * cb 'смотрим simb1
                'формирование
                'Правее - в сторону младшего сайта р7-р0= р0-р7
                k = (nstr / 8 - 1)
                For j = 0 To k
                    For i = 0 To ncol - 1
                        'i- столбцы, j - строки
                        nb1 = nb + (ncol * j) + i
                        bytetex(m, nb1)
                        'цикл по сайтам сверху вниз
                        For l = 0 To 7
                            x = i + (j * 8 + l) * ncol
                            'p7-p0 down
                            If Mid(tex, l + 1, 1) = "1" Then
                                If oldcolor(x) = Col_yellow Then
                                    Form1.picture1(x).BackColor = Color.FromArgb(Col_red) 'red
                                Else
                                    Form1.picture1(x).BackColor = Color.FromArgb(Col_blue) 'blue
                                End If
                                clr(x) = True
                            Else
                                Form1.picture1(x).BackColor = Color.FromArgb(oldcolor(x))
                                clr(x) = False
                            End If
                        Next l
                    Next i
                Next j
            Case 2
                'Ниже
                nb = simb * cb 'смотрим simb1
                'формирование 1 слева свверху вниз, потом 2 слева сверху вниз
                k = ncol / 8
                For j = 0 To k - 1
                    For i = 0 To nstr - 1
                        ' Example with ncol = 16 and k = 2: row 5, second byte is nb + 11, and it
                        ' draws pixels 8..15 of row 5. Bit 7 is the leftmost pixel.
                        nb1 = nb + j + (i * k)
                        bytetex(m, nb1)
                        'цикл по сайтам сверху вниз
                        For l = 0 To 7
                            x = (j * 8 + l) + (i * ncol)
                            If Mid(tex, l + 1, 1) = "1" Then
                                If oldcolor(x) = Col_yellow Then
                                    Form1.picture1(x).BackColor = Color.FromArgb(Col_red) 'red
                                Else
                                    Form1.picture1(x).BackColor = Color.FromArgb(Col_blue) 'blue
                                End If
                                clr(x) = True
                            Else
                                Form1.picture1(x).BackColor = Color.FromArgb(oldcolor(x))
                                clr(x) = False
                            End If
                        Next l
                    Next i
                Next j
            Case Else
                'ниже - мл. сайты в сторону старших
                nb = simb * cb 'смотрим simb1
                'формирование 1 слева свверху вниз, потом 2 слева сверху вниз
                k = ncol / 8
                For j = 0 To k - 1
                    For i = 0 To nstr - 1
                        nb1 = nb + j + (i * k)
                        bytetex(m, nb1)
                        'цикл по сайтам сверху вниз
                        For l = 0 To 7
                            x = (j * 8 + l) + (i * ncol)
                            ' In this layout bit 0 is the leftmost pixel.
                            If Mid(tex, 8 - l, 1) = "1" Then
                                If oldcolor(x) = Col_yellow Then
                                    Form1.picture1(x).BackColor = Color.FromArgb(Col_red) 'red
                                Else
                                    Form1.picture1(x).BackColor = Color.FromArgb(Col_blue) 'blue
                                End If
                                clr(x) = True
                            Else
                                Form1.picture1(x).BackColor = Color.FromArgb(oldcolor(x))
                                clr(x) = False
                            End If
                        Next l
                    Next i
                Next j
        End Select
    End Sub
    ''' <summary>
    ''' Writes into tex the 8 bits of fnt(nb1), most significant first, e.g. 165 gives "10100101".
    ''' Only nb1 selects the byte. The value put into the ByVal m stays local.
    ''' </summary>
    Sub bytetex(ByVal m, ByVal nb1)
        tex = "" 'формирование маски из бит одного байта
        m = fnt(nb1)
        If m > 127 Then
            m -= 128
            tex &= "1"
        Else
            tex &= "0"
        End If
        If m > 63 Then
            m -= 64
            tex &= "1"
        Else
            tex &= "0"
        End If
        If m > 31 Then
            m -= 32
            tex &= "1"
        Else
            tex &= "0"
        End If
        If m > 15 Then
            m -= 16
            tex &= "1"
        Else
            tex &= "0"
        End If
        If m > 7 Then
            m -= 8
            tex &= "1"
        Else
            tex &= "0"
        End If
        If m > 3 Then
            m -= 4
            tex &= "1"
        Else
            tex &= "0"
        End If
        If m > 1 Then
            m -= 2
            tex &= "1"
        Else
            tex &= "0"
        End If
        If m = 1 Then
            tex &= "1"
        Else
            tex &= "0"
        End If
    End Sub
    ''' <summary>
    ''' Works out the cell size (ncol, nstr, cb) and byte layout (newrazv, pos) of fileload by
    ''' scoring sample glyphs against model tables t0..t8.mod in the Model folder under the start-up
    ''' path. recog is True only when a layout was accepted.
    ''' </summary>
    Sub recognize(ByRef sintax, ByRef fileload, ByRef recog, ByRef ncol, ByRef nstr, _
                  ByRef cb, ByRef newrazv, ByRef pos, ByRef f, ByRef filelen, _
                  ByRef ver, ByRef ts, ByRef frm, ByRef cf, ByRef la, ByRef ru, _
                  ByRef rl, ByRef zn, ByRef razv, ByRef oldpos, _
                  ByRef oldncol, ByRef oldnstr, ByRef tipZG)
        ' распознавание параметров знакогенератора
        If sintax = 1 Then
            recog = False
            FileClose(f)
            Exit Sub
        End If
        deltaStart = 0
        startsimb = 32
        tipZG = "Полный"
        ' At most two passes run: the first takes samples from code 32 up ("Полный"). If nothing
        ' was accepted, the second takes them from code 0 ("Сокращенный").
        Do
            For x = 0 To 26
                For y = 0 To 8
                    For z = 0 To 8 'обнуление Equal(26, 8, 8)
                        Equal(x, y, z) = 0
                    Next
                Next
            Next
            frm = "Авто..."

            recog = False
            i = 0
            ' fntin has 84*1024+1 elements, and this loop clears all of them, index 86016
            ' included.
            Do  'Формирование чистого шрифта 
                fntin(i) = 0
                i += 1
            Loop Until i > (84 * 1024)
            '---------------------------------------------------------------------------
            loadtype = 7
            f = FreeFile() ' форматы загрузки
            tex = ""
            'процедура распознавания шрифтов------------------------------------------
            pos = True
            FileOpen(f, fileload, OpenMode.Input)
            readfile(sintax, fileload, i, f, pos, frm, filelen, deltaStart)
            FileClose(f)
            ' A file named like "t3.mod" is itself a model: its size comes from the digit and no
            ' scoring happens. A non-digit gives Val 0, which means 6x8. Digit 9 matches no case,
            ' so ncol and nstr keep their previous values.
            tex2 = Right(fileload, 6) 'проверка на файл модели
            If Left(tex2, 1) = "t" And Right(tex2, 3) = "mod" Then
                frm = "Модель"
                tipZG = "Модель"
                x = Val(Mid(tex2, 2, 1))
                Select Case x
                    Case 0
                        ncol = 6
                        nstr = 8
                    Case 1
                        ncol = 8
                        nstr = 8
                    Case 2
                        ncol = 12
                        nstr = 16
                    Case 3
                        ncol = 16
                        nstr = 16
                    Case 4
                        ncol = 16
                        nstr = 24
                    Case 5
                        ncol = 24
                        nstr = 32
                    Case 6
                        ncol = 32
                        nstr = 40
                    Case 7
                        ncol = 40
                        nstr = 48
                    Case 8
                        ncol = 48
                        nstr = 56
                End Select
                ' Example: a 12x16 cell gives 24 bytes per glyph.
                cb = ncol * nstr / 8

                pos = True
                razv = 0
                recog = True
                Exit Sub
            End If
            ' This is more than 256 glyphs of 48x56, so loading stops here with recog still False.
            If filelen > 1024 * 84 Then
                tex = "Формат знакогенератора не поддерживается. " & Chr(13)
                tex1 = "Возможно файл содержит лишние данные."
                tex = tex & tex1
                MsgBox(tex, vbInformation, "Информация")
                FileClose(f)
                Exit Sub
            End If
            ' Each Calculate reads fntres, so it must come after the LoadModel of its own model.
            ' For testfnt 0 and 2 (6 and 12 columns) only newrazv 0 and 1 are tried. Their yy 4..7
            ' scores stay at the zero set above and cannot be chosen.
            testfnt = 0 '2x8
            tex = Application.StartupPath
            tex = tex & "\Model\" & "t" & Trim(Str(testfnt)) & ".mod"
            LoadModel(sintax, tex, f)
            newrazv = 0
            pos = True 'проекции по И
            '1 проекция: Б; 2 проекция (по идее - Р)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 0
            pos = False 'проекции по П
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)

            testfnt = 1 '3x8
            tex = Application.StartupPath
            tex = tex & "\Model\" & "t" & Trim(Str(testfnt)) & ".mod"
            LoadModel(sintax, tex, f)
            newrazv = 0
            pos = True 'проекции по И
            '1 проекция: Б; 2 проекция (по идее - Р)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = True 'проекции по И
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 0
            pos = False 'проекции по П

            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = False 'проекции по П
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)

            testfnt = 2 '4x8
            tex = Application.StartupPath
            tex = tex & "\Model\" & "t" & Trim(Str(testfnt)) & ".mod"
            LoadModel(sintax, tex, f)
            newrazv = 0
            pos = True 'проекции по И
            '1 проекция: Б; 2 проекция (по идее - Р)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 0
            pos = False 'проекции по П
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)

            testfnt = 3 '4x16
            tex = Application.StartupPath
            tex = tex & "\Model\" & "t" & Trim(Str(testfnt)) & ".mod"
            LoadModel(sintax, tex, f)
            newrazv = 0
            pos = True 'проекции по И
            '1 проекция: Б; 2 проекция (по идее - Р)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = True 'проекции по И
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 0
            pos = False 'проекции по П

            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = False 'проекции по П
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)

            testfnt = 4 '6x16
            tex = Application.StartupPath
            tex = tex & "\Model\" & "t" & Trim(Str(testfnt)) & ".mod"
            LoadModel(sintax, tex, f)
            newrazv = 0
            pos = True 'проекции по И
            '1 проекция: Б; 2 проекция (по идее - Р)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = True 'проекции по И
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 0
            pos = False 'проекции по П

            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = False 'проекции по П
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)

            testfnt = 5 '8x24
            tex = Application.StartupPath
            tex = tex & "\Model\" & "t" & Trim(Str(testfnt)) & ".mod"
            LoadModel(sintax, tex, f)
            newrazv = 0
            pos = True 'проекции по И
            '1 проекция: Б; 2 проекция (по идее - Р)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = True 'проекции по И
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 0
            pos = False 'проекции по П

            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = False 'проекции по П
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)

            testfnt = 6 '10x32
            tex = Application.StartupPath
            tex = tex & "\Model\" & "t" & Trim(Str(testfnt)) & ".mod"
            LoadModel(sintax, tex, f)
            newrazv = 0
            pos = True 'проекции по И
            '1 проекция: Б; 2 проекция (по идее - Р)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = True 'проекции по И
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 0
            pos = False 'проекции по П

            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = False 'проекции по П
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            testfnt = 7 '12x32
            tex = Application.StartupPath
            tex = tex & "\Model\" & "t" & Trim(Str(testfnt)) & ".mod"
            LoadModel(sintax, tex, f)
            newrazv = 0
            pos = True 'проекции по И
            '1 проекция: Б; 2 проекция (по идее - Р)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = True 'проекции по И
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 0
            pos = False 'проекции по П

            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = False 'проекции по П
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            testfnt = 8 '16x32
            tex = Application.StartupPath
            tex = tex & "\Model\" & "t" & Trim(Str(testfnt)) & ".mod"
            LoadModel(sintax, tex, f)
            newrazv = 0
            pos = True 'проекции по И
            '1 проекция: Б; 2 проекция (по идее - Р)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = True 'проекции по И
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = True 'проекции по И
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 0
            pos = False 'проекции по П

            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 1
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 2
            pos = False 'проекции по П
            '3 проекция (по идее - Н); 4 проекция (по идее - П)
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)
            newrazv = 3
            pos = False 'проекции по П
            Calculate(testfnt, ncol, nstr, cb, newrazv, pos, yy, frm, startsimb)

            ' The strict > keeps the first maximum, so in a tie the lower testfnt wins, then the
            ' lower yy. Until a layout is accepted, ncol, nstr, cb, newrazv and pos keep what the
            ' last Calculate set: 48x56, newrazv 3, pos False.
            ver = 0
            For testfnt = 0 To 8

                For yy = 0 To 7
                    If Equal(25, yy, testfnt) > ver Then
                        ver = Equal(25, yy, testfnt)
                        y = yy
                        z = testfnt

                    End If
                Next
            Next

            ts = 0
            If ver = 0 Then
                ' If no layout scored above zero, the Sub ends here, so the second pass with
                ' startsimb = 0 is not tried.
                Exit Sub
            Else
                ' Each group score is rated 2 above vermax, 1 strictly between 0 and vermax, and 0
                ' otherwise. A score of exactly 0.18 rates 0.
                vermax = 0.18 ' минимальная достоверность распознавания
                zn = 0
                If Equal(20, y, z) > vermax Then zn = 2
                If Equal(20, y, z) > 0 And Equal(20, y, z) < vermax Then zn = 1
                cf = 0
                If Equal(21, y, z) > vermax Then cf = 2
                If Equal(21, y, z) > 0 And Equal(21, y, z) < vermax Then cf = 1
                la = 0
                If Equal(22, y, z) > vermax Then la = 2
                If Equal(22, y, z) > 0 And Equal(22, y, z) < vermax Then la = 1
                ru = 0
                If Equal(23, y, z) > vermax Then ru = 2
                If Equal(23, y, z) > 0 And Equal(23, y, z) < vermax Then ru = 1
                rl = 0
                If Equal(24, y, z) > vermax Then rl = 2
                If Equal(24, y, z) > 0 And Equal(24, y, z) < vermax Then rl = 1
                ' ts = 1 when one of groups 20..22 rates 2 and group 24 does not. ts = 2 when only
                ' group 24 rates 2. ru is rated but takes no part in ts.
                If (zn = 2 Or cf = 2 Or la = 2) And rl < 2 Then ts = 1 'что угодно к инверсному
                If rl = 2 And zn < 2 And cf < 2 And la < 2 Then ts = 2 'инверсный
                If ts > 0 Then
                    recog = True
                    ' This is the inverse of the yy mapping in Calculate: newrazv is y \ 2, and
                    ' pos is True for even y.
                    If y = 0 Then newrazv = 0 : pos = True
                    If y = 1 Then newrazv = 0 : pos = False
                    If y = 2 Then newrazv = 1 : pos = True
                    If y = 3 Then newrazv = 1 : pos = False
                    If y = 4 Then newrazv = 2 : pos = True
                    If y = 5 Then newrazv = 2 : pos = False
                    If y = 6 Then newrazv = 3 : pos = True
                    If y = 7 Then newrazv = 3 : pos = False
                    ' This is the same size table as in Calculate and in the model-file branch,
                    ' with cb = ncol * nstr / 8 everywhere. All three must stay in step.
                    If z = 0 Then
                        ncol = 6 : nstr = 8 : cb = 6
                    ElseIf z = 1 Then
                        ncol = 8 : nstr = 8 : cb = 8
                    ElseIf z = 2 Then
                        ncol = 12 : nstr = 16 : cb = 12 * 2
                    ElseIf z = 3 Then
                        ncol = 16 : nstr = 16 : cb = 32
                    ElseIf z = 4 Then
                        ncol = 16 : nstr = 24 : cb = 48
                    ElseIf z = 5 Then
                        ncol = 24 : nstr = 32 : cb = 96
                    ElseIf z = 6 Then
                        ncol = 32 : nstr = 40 : cb = 160
                    ElseIf z = 7 Then
                        ncol = 40 : nstr = 48 : cb = 240
                    ElseIf z = 8 Then
                        ncol = 48 : nstr = 56 : cb = 336
                    End If
                End If
            End If
            ' The second pass starts only after a failed first pass with startsimb = 32. Any other
            ' case ends the loop.
            If recog = False AndAlso startsimb = 32 Then
                startsimb = 0
                tipZG = "Сокращенный"
            Else
                Exit Do
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Scores one model size and one layout. Twenty sample glyphs of the loaded table are compared
    ''' with model slots, then grouped in fours, and the results go to Equal(row, yy, testfnt).
    ''' </summary>
    Sub Calculate(ByVal testfnt, ByRef ncol, ByRef nstr, ByRef cb, ByVal newrazv, ByRef pos, ByRef yy, ByVal frm, ByRef startsimb)
        ' ПОДПРОГРАММА ВЫВОДА КАЧЕСТВЕННЫХ КОФФИЦИЕНТОВ ЗНАКОГЕНЕРАТОРОВ,
        ' В ТОМ ЧИСЛЕ ДЛЯ ПЕРЕКЛЮЧЕНИЯ В НУЖНЫЙ РЕЖИМ РАБОТЫ.

        If testfnt = 0 Then
            ncol = 6 : nstr = 8 : cb = 6 '6/1(2x8)
        ElseIf testfnt = 1 Then
            ncol = 8 : nstr = 8 : cb = 8 '8/1(3x8)
        ElseIf testfnt = 2 Then
            ncol = 12 : nstr = 16 : cb = 12 * 2 '12/2(4x8)
        ElseIf testfnt = 3 Then
            ncol = 16 : nstr = 16 : cb = 32 '16/2(4x16) 
        ElseIf testfnt = 4 Then
            ncol = 16 : nstr = 24 : cb = 48 '16/3(6x16) 
        ElseIf testfnt = 5 Then
            ncol = 24 : nstr = 32 : cb = 96 '24/4(8x24) 
        ElseIf testfnt = 6 Then
            ncol = 32 : nstr = 40 : cb = 160 '32/5(10x32) 
        ElseIf testfnt = 7 Then
            ncol = 40 : nstr = 48 : cb = 240 '40/6(12x40) 
        ElseIf testfnt = 8 Then
            ncol = 48 : nstr = 56 : cb = 336 '48/7(14x48) 
        End If
        ' yy = newrazv * 2, plus 1 when pos is False. recognize decodes it back the same way.
        If newrazv = 0 Then
            If pos = True Then
                yy = 0
            Else
                yy = 1
            End If
        ElseIf newrazv = 1 Then
            If pos = True Then
                yy = 2
            Else
                yy = 3
            End If
        ElseIf newrazv = 2 Then
            If pos = True Then
                yy = 4
            Else
                yy = 5
            End If
        ElseIf newrazv = 3 Then
            If pos = True Then
                yy = 6
            Else
                yy = 7
            End If
        End If
        simb1 = 0 'для загрузки из простого экрана при расчете с рабочего, передаем имя
        ' simb is module-level and CompSimb reads it, so it must be set before every call. simb1
        ' picks the model slot and xx picks the Equal row. Rows 0..3 use codes 0, 5, 6, 15; rows
        ' 4..7 use 16..19; rows 8..11 use 33..36; rows 12..15 use 160..163; rows 16..19 use 0..3.
        ' All codes are offset by startsimb.
        simb = 0 + startsimb
        xx = 0
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb = 5 + startsimb
        simb1 += 1
        xx = 1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb = 6 + startsimb
        simb1 += 1
        xx = 2
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb = 15 + startsimb
        simb1 += 1
        xx = 3
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb1 = 4
        simb = 16 + startsimb
        xx = simb1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb += 1
        simb1 += 1
        xx = simb1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb += 1
        simb1 += 1
        xx = simb1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb += 1
        simb1 += 1
        xx = simb1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb1 = 8
        simb = 33 + startsimb
        xx = simb1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb += 1
        simb1 += 1
        xx = simb1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb += 1
        simb1 += 1
        xx = simb1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb += 1
        simb1 += 1
        xx = simb1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb1 = 12
        simb = 160 + startsimb
        xx = simb1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb += 1
        simb1 += 1
        xx = simb1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb += 1
        simb1 += 1
        xx = simb1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb += 1
        simb1 += 1
        xx = simb1
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        ' This group compares against model slots 12..15 again, but its scores go to rows 16..19.
        simb1 = 12
        simb = 0 + startsimb
        xx = simb1 + 4
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb += 1
        simb1 += 1
        xx = simb1 + 4
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb += 1
        simb1 += 1
        xx = simb1 + 4
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        simb += 1
        simb1 += 1
        xx = simb1 + 4
        CompSimb(simb1, ncol, nstr, cb, newrazv, pos, frm, ver)
        Equal(xx, yy, testfnt) = equ
        ' Sort reorders each group in place, so after this point rows 0..19 no longer line up with
        ' their sample codes.
        simb1 = 0
        Sort(simb1, yy, testfnt, ver)
        Equal(20, yy, testfnt) = ver
        simb1 = 4
        Sort(simb1, yy, testfnt, ver)
        Equal(21, yy, testfnt) = ver
        simb1 = 8
        Sort(simb1, yy, testfnt, ver)
        Equal(22, yy, testfnt) = ver
        simb1 = 12
        Sort(simb1, yy, testfnt, ver)
        Equal(23, yy, testfnt) = ver
        simb1 = 16
        Sort(simb1, yy, testfnt, ver)
        Equal(24, yy, testfnt) = ver
        ' Equal(25) is the largest of the five group scores, and recognize chooses the layout by
        ' it.
        Equal(25, yy, testfnt) = 0
        For xx = 20 To 24
            If Equal(25, yy, testfnt) < Equal(xx, yy, testfnt) Then _
                Equal(25, yy, testfnt) = Equal(xx, yy, testfnt)
        Next
    End Sub
    ''' <summary>
    ''' Stores in equ the best score of table glyph simb against model slots simb1, simb1+16, +32
    ''' and +48. A score is matching cells minus differing cells, divided by ncol*nstr.
    ''' </summary>
    Sub CompSimb(ByVal simb1, ByVal ncol, ByVal nstr, ByVal cb, ByVal newrazv, ByVal pos, ByVal frm, ByRef ver)
        ' СЛУЖЕБНАЯ ПОДПРОГРАММА ВЫВОДА РАСЧЕТНЫХ КОЭФФИЦИЕНТОВ
        ZagMas(simb, cb, ncol, nstr, newrazv, pos, frm)

        equ = 0
        tmp = ncol * nstr
        For pass As Integer = 0 To 3
            ZagMaster(simb1, cb, ncol, nstr, newrazv, pos)
            kf = 0
            l = 0
            n = 0
            For x = 0 To ncol - 1
                For y = 0 To nstr - 1
                    If MasMaster(x, y) = 1 Then l += 1 'признаки наличия
                    If Mas(x, y) = 1 Then n += 1
                    ' Example for 8x8: 56 equal and 8 differing cells give kf = 48, so the score
                    ' is 48/64 = 0.75.
                    If Mas(x, y) = MasMaster(x, y) Then kf += 1 Else kf -= 1
                Next
            Next
            ' The order of the tests matters. Any negative balance is handled first: it scores 0
            ' when every cell differs and 0.01 otherwise.
            If kf < 0 Then 'компенсация штрафов
                If kf = -tmp Then
                    ver = 0 'полностью негативные признаки
                Else
                    ver = 0.01 'есть совпадения - не обнуляем                        
                End If
            ElseIf l = 0 And n = 0 Then
                ver = 1 'пустой знак в ИПН и в таблице
            ElseIf l > 0 And n = 0 Then
                ver = 0 'должен быть, а не нарисован
            ElseIf l = 0 And n > 3 Then
                ver = 0 'не должно быть, а нарисовано
            Else
                If l = 0 Then l = tmp
                ver = kf / tmp
            End If
            If equ < ver Then equ = ver

            ' simb1 is ByVal, so these steps of 16 do not reach the caller.
            simb1 += 16
        Next
        simb1 = simb1 - 64
    End Sub
    ''' <summary>
    ''' Sorts Equal(simb1..simb1+3) descending in place. Three bubble passes are enough for four
    ''' values. It then returns their product in ver, so a single zero score zeroes the whole group.
    ''' Example: 0.9, 0.8, 0.95, 0.7 gives 0.4788.
    ''' </summary>
    Sub Sort(ByRef simb1, ByRef yy, ByRef testfnt, ByRef ver)
        '----------------------------------------------------------------------
        '       сортировка и определение наилучшего достоверности
        '----------------------------------------------------------------------
        For n = 1 To 3
            If Equal(simb1 + 3, yy, testfnt) > Equal(simb1 + 2, yy, testfnt) Then
                ' ver serves as the swap temporary until the product is formed.
                ver = Equal(simb1 + 2, yy, testfnt)
                Equal(simb1 + 2, yy, testfnt) = Equal(simb1 + 3, yy, testfnt)
                Equal(simb1 + 3, yy, testfnt) = ver
            End If
            If Equal(simb1 + 2, yy, testfnt) > Equal(simb1 + 1, yy, testfnt) Then
                ver = Equal(simb1 + 1, yy, testfnt)
                Equal(simb1 + 1, yy, testfnt) = Equal(simb1 + 2, yy, testfnt)
                Equal(simb1 + 2, yy, testfnt) = ver
            End If
            If Equal(simb1 + 1, yy, testfnt) > Equal(simb1, yy, testfnt) Then
                ver = Equal(simb1, yy, testfnt)
                Equal(simb1, yy, testfnt) = Equal(simb1 + 1, yy, testfnt)
                Equal(simb1 + 1, yy, testfnt) = ver
            End If
        Next
        ' x is simb1 + 3, the last entry of the group. x is module-level, so this overwrites it for
        ' every caller.
        x = simb1 + 3
        ver = 1
        For xx = simb1 To x
            ver = ver * Equal(xx, yy, testfnt)
        Next

    End Sub
    ''' <summary>
    ''' Fills fntres from a text table, one byte per element, in file order. fntres is zeroed first,
    ''' so any slot the file does not reach stays 0.
    ''' </summary>
    Public Sub LoadModel(ByRef sintax, ByRef tex, ByRef f)
        ' Подпрограмма загрузки файла модели
        For i = 0 To 84 * 256
            ' Формирование массива fntres
            fntres(i) = 0
        Next i
        'здесь загрузка файла из папки с программой и обновлени fntres
        If My.Computer.FileSystem.FileExists(tex) Then
        Else
            ' A missing model file is created empty under file number 1. fntres then stays all
            ' zero for this model.
            tex1 = Right(tex, 6)
            tex2 = "Файл моделей  " & tex1 & "  не найден. С целью недопущения" & Chr(13)
            tex2 = tex2 & "критических ошибок и возможности продолжения работы" & Chr(13)
            tex2 = tex2 & "будет создан пустой файл с этим именем, однако некоторые" & Chr(13)
            tex2 = tex2 & "элементы программы будут фукнкционировать некорректно."
            MsgBox(tex2, vbInformation, "Информация")
            FileOpen(1, tex, OpenMode.Output)
            FileClose(1)
            Exit Sub
        End If


        FileOpen(f, tex, OpenMode.Input)
        i = 0
        Do Until EOF(f)
            tex = LineInput(f)
            ' Blank lines and lines holding a single space carry no data.
            If tex = "" Or tex = " " Then
                'пустая строка
            Else
                tex2 = Left(tex, 2)
                'первые два символа коментария
                If tex2 = "/*" Then
                    'Начало многострочного комментария
                    tex2 = Right(tex, 2)
                    If tex2 = "*/" Then
                        'конец коментария считан.
                    Else
                        Do
                            tex = LineInput(f)
                            'Чтение строк пока не найден конец комментария
                            tex2 = Right(tex, 2)
                        Loop Until tex2 = "*/"
                    End If
                Else
                    tex2 = Left(tex, 1)
                    ' Lines starting with ', ; or / are comments.
                    If tex2 = "'" Or tex2 = ";" Or tex2 = "/" Then
                        'однострочный комментарий
                    Else
                        x = Len(tex)
                        ' A leading "Data" or ".db" directive is removed before the values are
                        ' split.
                        If Left(tex, 4) = "Data" Then
                            'если директива Data 
                            tex = Trim(Right(tex, x - 4))
                        End If
                        If Left(tex, 3) = ".db" Then
                            'если директива .db 
                            tex = Trim(Right(tex, x - 3))
                        End If
                        x = Len(tex)
                        'цикл вычленения побайтных выражений
                        x2 = 1
                        x3 = 1
                        Do
                            tex3 = Mid(tex, x3, 1)
                            ' The characters ', ; and / end the data part of the line; a value before
                            ' them is still read as the last one.
                            If tex3 = "'" Or tex3 = ";" Or tex3 = "/" Then
                                'достигнуто окончание обрабатываемой строки
                                If Trim(Mid(tex, x2, x3 - x2)) = "" Then Exit Do
                                x = x3 - 1
                            End If
                            ' Elements are split at commas. When the scan passes the end of the
                            ' line, the remaining text becomes the last element.
                            If tex3 = "," Or x3 > x Then
                                tex2 = Mid(tex, x2, x3 - x2)
                                tex2 = Trim(tex2)
                            Else
                                x3 += 1
                                Continue Do
                            End If
                            'tex - обрабатываемая строка (если была директива, то не содержит)
                            'tex = или (возможно и) tex2 - обрабатываемый элемент строки (байтный элемент)
                            '1. $ или & в начале - шестнадцатеричный префикс
                            '2. 0x в начале и два знака - шестнадцатеричный префикс
                            '2а. 0x в начале и три знака - ошибка - лишний 0
                            '3. h на конце 1-4 знака - шестнадцатеричное с окончанием
                            'определяем длину выражения и если в начале один из признаков приводим к формату
                            x1 = Len(tex2)
                            ' Accepted forms, all rewritten as "&H" text for Val: "$A5", "#A5",
                            ' "&HA5", "0xA5", "A5h", and the four-character "0A5h", of which only
                            ' the middle two characters are kept.
                            If (Left(tex2, 1) = "$" Or Left(tex2, 1) = "#") AndAlso x1 = 3 Then
                                tex3 = Right(tex2, x1 - 1)
                                tex2 = "&H" & tex3
                                GoTo M17
                            ElseIf Not (Left(tex2, 2) = "&h" Or _
                                   Left(tex2, 2) = "&H") OrElse _
                                   x1 <> 4 Then
                                If Left(tex2, 2) = "0x" And x1 = 4 Then
                                    tex3 = Right(tex2, x1 - 2)
                                    tex2 = "&H" & tex3
                                    GoTo M17
                                Else
                                    If Right(tex2, 1) = "h" Or _
                                       Right(tex2, 1) = "H" Then
                                        'оставляем два или три знака
                                        If x1 = 3 Then
                                            tex3 = Left(tex2, 2)
                                            tex2 = "&H" & tex3
                                            GoTo M17
                                        ElseIf x1 = 4 Then
                                            tex3 = Mid(tex2, 2, 2)
                                            tex2 = "&H" & tex3
                                            GoTo M17
                                        End If
                                    End If
                                    'нераспознан
                                    tex3 = "Нераспознанный синтаксис данных."
                                    tex3 = tex3 & "Загрузка файла модели прекращена."
                                    MsgBox(tex3)
                                    FileClose(f)
                                    sintax = 1
                                    Exit Sub
                                End If
                            End If
                            '5. только цифры - десятичное
M17:
                            ' A rewritten element that is not numeric is dropped without a message
                            ' and does not take a slot.
                            If IsNumeric(tex2) Then 'tex2 - байтовая единица в любом представлении
                                fntres(i) = Val(tex2)
                                i += 1
                            End If
                            If i > (84 * 1024) Then
                                GoTo M40
                            Else
                                ' x2 moves past the comma. Once it is beyond the end of the line,
                                ' the line is finished.
                                x2 = x3 + 1
                                x3 += 1
                                If (x2 > x) Then _
                                    Exit Do
                            End If
                        Loop
                    End If
                End If
            End If
        Loop
M40:
        FileClose(f)
    End Sub
End Module
