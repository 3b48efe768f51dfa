''' <summary>
''' Edits one character's bitmap on a grid of picture-box cells and keeps three views in step: the
''' packed bytes in fnt, the per-cell flags in clr, and the cell colours on Form1. The shift
''' routines move pixels near the centre column or row directly in fnt, in the byte layout chosen by
''' razv, and then redraw. In layouts 0 and 1 one byte holds eight rows of one column; in layouts 2
''' and 3 one byte holds eight neighbouring pixels of a row. The drawing tools (line, chained line,
''' circle, flood fill) set clr and recolour cells, then readscreen packs clr back into fnt before
''' savehist records it. Multi-click tools share state across calls: clik counts clicks, indn and
''' xn/yn hold the previous point, and resimb = 8 with oldcolor and oldcenter drives a cyan centre
''' marker whose cell colour massimb_off restores.
''' </summary>
Module Module6
    ''' <summary>
    ''' Ends whatever tool mode is active. When resimb is 8, the cell at indn gets back the colour
    ''' passed in oldcenter. Both ByRef flags are then zeroed for the caller, and the eight tool
    ''' buttons get their resource images back. fill calls it on both of its exits.
    ''' </summary>
    Sub massimb_off(ByRef resimb, ByRef clik, ByVal oldcenter)
        'если был нарисован новый символ то удаляем его
        If resimb = 8 Then Form1.picture1(indn).BackColor = Color.FromArgb(oldcenter)

        ' With resimb zeroed, later shift calls skip their centre-marker update until the mode is
        ' set to 8 again.
        resimb = 0
        clik = 0 'включаем алгоритм по новой

        ' Each of Button11 to Button18 is given its image from the project resources, so no tool
        ' button keeps a changed image once the mode ends.
        Form1.Button11.Image = My.Resources.bigx
        Form1.Button12.Image = My.Resources.littx
        Form1.Button13.Image = My.Resources.bigy
        Form1.Button14.Image = My.Resources.litty
        Form1.Button15.Image = My.Resources.line
        Form1.Button16.Image = My.Resources.line2
        Form1.Button17.Image = My.Resources.circ
        Form1.Button18.Image = My.Resources.fill
    End Sub

    '********************************************************************************
    '********************************************************************************
    '********************************************************************************

    Public Sub simb_left(ByVal sb, ByVal cb, ByVal simb, ByVal ncol, ByVal nstr, ByVal razv, ByVal xn, ByVal yn)
        ' Moves the character simb one pixel left, but only the pixels from the left edge up to
        ' the centre column xn; razv picks the byte layout. Every branch first checks that the
        ' leftmost pixel column is empty. If it is not, the call leaves with no change, redraw or
        ' history entry. The character's bytes start at simb * cb, so cb is taken as the byte size
        ' of one character.
        Select Case razv
            Case 0, 1 'упаковка 1 бит на пиксел и упаковка функция ИЛИ
                ' In these layouts one byte holds eight rows of one column, and a band of eight
                ' rows takes ncol bytes; nb1 and nb2 are the column-0 bytes of the first and last
                ' band.
                nb1 = simb * cb
                ' Example ncol = 16, nstr = 16: there are two bands, so nb2 = nb1 + 16, and the
                ' Step ncol loop visits exactly those two bytes.
                nb2 = nb1 + ncol * ((nstr / 8) - 1)
                'циклический цетр символ слева не вылезает за 1-й байт каждой строки
                For i = nb1 To nb2 Step ncol
                    ' Any set bit in a column-0 byte means the character already touches the left
                    ' edge, so the shift is refused rather than dropping pixels.
                    If fnt(i) > 0 Then Exit Sub
                Next i
                'циклический съдвиг символа влево
                For j = 1 To xn Step 1
                    For i = nb1 To nb2 Step ncol
                        fnt(i) = fnt(i + 1)
                    Next i
                    nb1 = nb1 + 1
                    nb2 = nb2 + 1
                Next j

            Case 2 'упаковка функция И
                ' Row layout with bit 7 as the leftmost pixel. Each row takes ncol / 8 bytes and k
                ' is that count minus one. nb2 becomes the first byte of the last row when cb
                ' equals nstr * ncol / 8.
                k = (ncol / 8) - 1
                nb1 = simb * cb
                nb = nb1 + k
                nb2 = nb1 + cb - k - 1
                'циклический цетр символ слева не вылезает за 1-й байт каждой строки
                For i = nb1 To nb2 Step ncol / 8
                    ' A value above 127 means bit 7, the leftmost pixel of a row, is on, so the
                    ' shift is refused.
                    If fnt(i) > 127 Then Exit Sub
                Next i

                ' nb is the byte that holds column xn in the current row, and l is that column's
                ' 1-based place inside the byte; for xn = 11, nb = nb1 + 1 and l = 4.
                nb = (xn \ 8) + nb1
                l = (xn Mod 8) + 1
                ' One pass per row: first rearrange the centre byte, then ripple the pixel it
                ' loses through the bytes on its left.
                For j = 1 To nstr Step 1
                    'перенос хвоста предыдущего байта 
                    If fnt(nb) > 127 Then
                        ' The centre byte's leftmost pixel is saved before the byte is rewritten;
                        ' it will enter bit 0, the rightmost pixel, of the byte to its left.
                        perenos = 1
                    Else
                        perenos = 0
                    End If
                    ' When l is 1 the centre column is the byte's first pixel, so nothing inside
                    ' this byte moves and only the carry in perenos is passed on.
                    If l <> 1 Then
                        'переводим в двоичный вид
                        tex = ""
                        ' The digits are appended from bit 7 down, so character 1 of tex is the
                        ' leftmost pixel, matching this layout.
                        m = fnt(nb)
                        If m > 127 Then m = m - 128 : tex = tex + "1" Else tex = tex + "0"
                        If m > 63 Then m = m - 64 : tex = tex + "1" Else tex = tex + "0"
                        If m > 31 Then m = m - 32 : tex = tex + "1" Else tex = tex + "0"
                        If m > 15 Then m = m - 16 : tex = tex + "1" Else tex = tex + "0"
                        If m > 7 Then m = m - 8 : tex = tex + "1" Else tex = tex + "0"
                        If m > 3 Then m = m - 4 : tex = tex + "1" Else tex = tex + "0"
                        If m > 1 Then m = m - 2 : tex = tex + "1" Else tex = tex + "0"
                        If m = 1 Then tex = tex + "1" Else tex = tex + "0"

                        'меняем пиксели отключаем текущий и включаем следующий
                        tex21 = Right$(tex, 8 - l)
                        ' Characters 2..l move one place left, character l is written again in its
                        ' own place, and the characters after l stay, so the length remains eight.
                        ' Example l = 4: abcdefgh becomes bcddefgh, and a is already held in
                        ' perenos.
                        tex11 = ""
                        For i = 2 To l
                            tex11 = tex11 + Mid$(tex, i, 1)
                        Next i
                        tex11 = tex11 + Mid$(tex, l, 1)
                        tex = tex11 + tex21
                        'переводим в двоичений код
                        fnt(nb) = 0
                        ' Character 9 - m gets weight 2^(m-1), so character 1 returns to bit 7,
                        ' the inverse of the conversion above.
                        For m = 1 To 8
                            If Mid$(tex, 9 - m, 1) = "1" Then fnt(nb) = fnt(nb) + 2 ^ (m - 1)
                        Next m
                    End If

                    If nb <> nb1 Then
                        ' Bytes left of nb move one pixel left by dropping bit 7 and doubling.
                        ' perenos puts the saved pixel into bit 0 of the byte on the left, and the
                        ' dropped bit 7 (k1) goes on into the byte after it.
                        For i = nb - 1 To nb1 Step -1
                            summ = fnt(i)
                            If summ > 127 Then
                                summ = summ - 128
                                k1 = 1
                            Else
                                k1 = 0
                            End If
                            summ = summ * 2 'следующий пиксел +  хвост предыдущего пиксела
                            summ = summ + perenos
                            'хвост в перенос
                            perenos = k1
                            fnt(i) = summ
                        Next i
                    End If

                    ' Both indexes move on by one row of ncol \ 8 bytes and keep the same column
                    ' offset for the next row.
                    nb = nb + ncol \ 8 : nb1 = nb1 + ncol \ 8
                Next j

            ' Row layout with bit 0 as the leftmost pixel, the mirror of case 2: the edge test
            ' reads bit 0, and carries travel through bit 7.
            Case Else 'упаковка функция НЕ
                nb1 = simb * cb
                nb2 = nb1 + (ncol / 8) - 1
                ' nb is the first byte of the last row here, so the edge test below visits the
                ' first byte of every row.
                nb = nb1 + (ncol / 8) * (nstr - 1)

                'проверяем включен ли первый пиксел
                For i = nb1 To nb Step ncol / 8
                    ' And 1 isolates bit 0, which in this layout is the leftmost pixel of the row.
                    k = fnt(i) And 1
                    If k = 1 Then Exit Sub
                Next i

                nb = (xn \ 8) + nb1
                l = (xn Mod 8) + 1
                For j = 1 To nstr Step 1
                    'перенос хвоста предыдущего байта 
                    If (fnt(nb) And 1) = 1 Then
                        ' The saved pixel is stored as 128 because here it has to land in bit 7,
                        ' the rightmost pixel of the byte to the left.
                        perenos = 128
                    Else
                        perenos = 0
                    End If
                    If l <> 1 Then
                        'переводим в двоичный вид
                        tex = ""
                        m = fnt(nb)
                        ' Each digit is prepended, so bit 0 ends up as character 1 and the string
                        ' again reads left to right across the row.
                        If m > 127 Then m = m - 128 : tex = "1" + tex Else tex = "0" + tex
                        If m > 63 Then m = m - 64 : tex = "1" + tex Else tex = "0" + tex
                        If m > 31 Then m = m - 32 : tex = "1" + tex Else tex = "0" + tex
                        If m > 15 Then m = m - 16 : tex = "1" + tex Else tex = "0" + tex
                        If m > 7 Then m = m - 8 : tex = "1" + tex Else tex = "0" + tex
                        If m > 3 Then m = m - 4 : tex = "1" + tex Else tex = "0" + tex
                        If m > 1 Then m = m - 2 : tex = "1" + tex Else tex = "0" + tex
                        If m = 1 Then tex = "1" + tex Else tex = "0" + tex

                        'меняем пиксели отключаем текущий и включаем следующий
                        tex21 = Right$(tex, 8 - l)
                        tex11 = ""
                        For i = 2 To l
                            tex11 = tex11 + Mid$(tex, i, 1)
                        Next i
                        tex11 = tex11 + Mid$(tex, l, 1)
                        tex = tex11 + tex21
                        'переводим в двоичений код
                        fnt(nb) = 0
                        ' Character m gets weight 2^(m-1), which undoes the reversed build order
                        ' above.
                        For m = 1 To 8
                            If Mid$(tex, m, 1) = "1" Then fnt(nb) = fnt(nb) + 2 ^ (m - 1)
                        Next m
                    End If

                    If nb <> nb1 Then
                        ' Each byte to the left shifts its pixels toward bit 0. Bit 0 is dropped
                        ' into k1, the rest is halved, and the incoming carry is added as bit 7.
                        ' k1 * 128 then carries the dropped pixel on to the next byte to the left.
                        For i = nb - 1 To nb1 Step -1
                            summ = fnt(i)
                            If (summ And 1) = 1 Then
                                summ = summ - 1
                                k1 = 1
                            Else
                                k1 = 0
                            End If
                            summ = summ \ 2 'следующий пиксел +  хвост предыдущего пиксела
                            summ = summ + perenos
                            'хвост в перенос
                            perenos = k1 * 128
                            fnt(i) = summ
                        Next i
                    End If

                    ' Both indexes step one row down, keeping the centre byte's offset within the
                    ' row.
                    nb = nb + ncol \ 8 : nb1 = nb1 + ncol \ 8
                Next j

        End Select

        'изображение трансформированного символаы на экран
        Form1.text1(simb).Font = New Font("Arial", 12, FontStyle.Bold)
        ' These flags are only reached after a real shift, because the edge tests above leave
        ' through Exit Sub before this point.
        nosave = 1 : nosavesimb = 1

        ' In centre-marker mode the cyan cell follows the shift. The cell at indn gets its saved
        ' colour back and indn moves one cell left. The new cell's current colour is stored in
        ' oldcolor so it can be restored later, and the cell turns cyan.
        If resimb = 8 Then
            Form1.picture1(indn).BackColor = Color.FromArgb(oldcolor(indn))                'восстанавливаем цвет пиксела

            indn = indn - 1
            ' The colour tests run in order, and the first match jumps to label 11; a cell in none
            ' of these colours keeps its previous oldcolor entry.
            If Form1.picture1(indn).BackColor = Color.White Then oldcolor(indn) = Col_white : GoTo 11
            If Form1.picture1(indn).BackColor = Color.Yellow Then oldcolor(indn) = Col_yellow : GoTo 11
            If Form1.picture1(indn).BackColor = Color.Red Then oldcolor(indn) = Col_red : GoTo 11
            If Form1.picture1(indn).BackColor = Color.Blue Then oldcolor(indn) = Col_blue : GoTo 11
            If Form1.picture1(indn).BackColor = Color.Beige Then oldcolor(indn) = Col_beige
11:         Form1.picture1(indn).BackColor = Color.Cyan
            xn = xn - 1 'сдвигаем центр влево
        End If

        'рисуем новое изображение символа
        showsimb(sb, cb, simb, ncol, nstr, razv)
        ' readscreen repacks clr into fnt from offset sb after showsimb has run, and savehist
        ' comes last so the history entry holds those repacked bytes.
        readscreen(sb, cb, simb, ncol, nstr, razv)
        savehist(cb, sb, hp)         'запись в буфер истории
    End Sub

    '********************************************************************************
    '********************************************************************************
    '********************************************************************************

    Public Sub simb_right(ByVal sb, ByVal cb, ByVal simb, ByVal ncol, ByVal nstr, ByVal razv, ByVal xn, ByVal yn)
        ' Moves the pixels from the left edge up to column xn one place right. Column xn's old
        ' pixels are overwritten and the leftmost column becomes empty. Unlike simb_left there is
        ' no edge test, so every call changes fnt and writes history.
        Select Case razv
            Case 0, 1 'упаковка 1 бит на пиксел и упаковка функция ИЛИ
                ' k1 is the character's first byte and k is the number of eight-row bands; nb1 and
                ' nb2 start at column xn in the first and last band.
                k1 = simb * cb
                k = nstr \ 8
                nb1 = k1 + xn
                nb2 = nb1 + ncol * (k - 1)
                'циклический съдвиг символа вправо
                For j = xn To 0 Step -1
                    ' The passes walk from column xn down to 0, so each column is copied before it
                    ' is itself overwritten. Column 0, reached when nb1 equals k1, is cleared
                    ' instead. Example xn = 2: column 2 takes 1, column 1 takes 0, column 0
                    ' becomes 0.
                    For i = nb1 To nb2 Step ncol
                        If nb1 = k1 Then fnt(i) = 0 : GoTo 11
                        fnt(i) = fnt(i - 1)
11:                 Next i
                    nb1 = nb1 - 1 : nb2 = nb2 - 1
                Next j

            Case 2 'упаковка функция И
                ' For row layouts the whole row becomes one string of ncol characters built from
                ' its k bytes, and l = xn + 1 is the 1-based position of the centre column.
                k = ncol \ 8 : nb1 = simb * cb : nb2 = nb1 + k - 1 : l = xn + 1
                For j = 1 To nstr Step 1
                    'переводим в двоичный вид
                    tex1 = ""
                    For nb = nb1 To nb2 Step 1
                        tex = ""
                        m = fnt(nb)
                        ' Appending from bit 7 down makes the row string read left to right for
                        ' this layout.
                        If m > 127 Then m = m - 128 : tex = tex + "1" Else tex = tex + "0"
                        If m > 63 Then m = m - 64 : tex = tex + "1" Else tex = tex + "0"
                        If m > 31 Then m = m - 32 : tex = tex + "1" Else tex = tex + "0"
                        If m > 15 Then m = m - 16 : tex = tex + "1" Else tex = tex + "0"
                        If m > 7 Then m = m - 8 : tex = tex + "1" Else tex = tex + "0"
                        If m > 3 Then m = m - 4 : tex = tex + "1" Else tex = tex + "0"
                        If m > 1 Then m = m - 2 : tex = tex + "1" Else tex = tex + "0"
                        If m = 1 Then tex = tex + "1" Else tex = tex + "0"

                        tex1 = tex1 + tex
                    Next nb
                    'меняем пиксели
                    k1 = Len(tex1)
                    ' The new row is a 0, then the first xn pixels, then everything after position
                    ' l. The old pixel at xn is dropped and the length stays ncol. Example ncol =
                    ' 8, xn = 3: abcdefgh becomes 0abcefgh.
                    tex21 = Right$(tex1, k1 - l)
                    tex11 = "0" + Left(tex1, xn)
                    tex = tex11 + tex21
                    'переводим в двоичение код
                    D = 1
                    For nb = nb1 To nb2 Step 1
                        ' D steps through the rebuilt string eight characters at a time, one slice
                        ' for each byte of the row in order.
                        tex1 = Mid$(tex, D, 8)
                        fnt(nb) = 0
                        For m = 1 To 8
                            ' Character 9 - m gets weight 2^(m-1), so the first character of each
                            ' slice returns to bit 7.
                            If Mid$(tex1, 9 - m, 1) = "1" Then fnt(nb) = fnt(nb) + 2 ^ (m - 1)
                        Next m
                        D = D + 8
                    Next nb

                    nb1 = nb1 + k : nb2 = nb2 + k
                Next j

            ' Same as case 2, except bit 0 is the leftmost pixel: digits are prepended when
            ' building and character m is read back as bit m - 1.
            Case Else 'упаковка функция НЕ
                k = ncol \ 8 : nb1 = simb * cb : nb2 = nb1 + k - 1 : l = xn + 1
                For j = 1 To nstr Step 1
                    'переводим в двоичный вид
                    tex1 = ""
                    For nb = nb1 To nb2 Step 1
                        tex = ""
                        m = fnt(nb)
                        If m > 127 Then m = m - 128 : tex = "1" & tex Else tex = "0" & tex
                        If m > 63 Then m = m - 64 : tex = "1" & tex Else tex = "0" & tex
                        If m > 31 Then m = m - 32 : tex = "1" & tex Else tex = "0" & tex
                        If m > 15 Then m = m - 16 : tex = "1" & tex Else tex = "0" & tex
                        If m > 7 Then m = m - 8 : tex = "1" & tex Else tex = "0" & tex
                        If m > 3 Then m = m - 4 : tex = "1" & tex Else tex = "0" & tex
                        If m > 1 Then m = m - 2 : tex = "1" & tex Else tex = "0" & tex
                        If m = 1 Then tex = "1" & tex Else tex = "0" & tex

                        tex1 = tex1 + tex
                    Next nb
                    'меняем пиксели
                    k1 = Len(tex1)
                    tex21 = Right$(tex1, k1 - l)
                    tex11 = "0" + Left(tex1, xn)
                    tex = tex11 + tex21
                    'переводим в двоичение код
                    D = 1
                    For nb = nb1 To nb2 Step 1
                        tex1 = Mid$(tex, D, 8)
                        fnt(nb) = 0
                        For m = 1 To 8
                            If Mid$(tex1, m, 1) = "1" Then fnt(nb) = fnt(nb) + 2 ^ (m - 1)
                        Next m
                        D = D + 8
                    Next nb

                    nb1 = nb1 + k : nb2 = nb2 + k
                Next j
        End Select

        'изображение трансформированного символаы на экран
        Form1.text1(simb).Font = New Font("Arial", 12, FontStyle.Bold)
        nosave = 1 : nosavesimb = 1
        ' History is written straight after the shift and before showsimb, and readscreen is not
        ' called, so the entry holds fnt exactly as shifted.
        savehist(cb, sb, hp)         'запись в буфер истории

        'рисуем новое изображение символа
        showsimb(sb, cb, simb, ncol, nstr, razv)
    End Sub

    '********************************************************************************
    '********************************************************************************
    '********************************************************************************

    Public Sub simb_up(ByVal sb, ByVal cb, ByVal simb, ByVal ncol, ByVal nstr, ByVal razv, ByVal xn, ByVal yn)
        ' Moves the upper part of the character one row up and refuses when the top row has any
        ' pixel set; l = yn \ ncol sets how far down the move reaches. Cases 0 and 1 turn each
        ' column into a string across all its bands. The row layouts copy whole rows of bytes.
        Select Case razv
            Case 0 'упаковка 1 бит на пиксел
                ' Stepping by ncol from nb1 to nb2 visits one column's byte in every band; nb, the
                ' last byte of the first band, ends the top-row test.
                k = ncol
                nb1 = simb * cb
                nb2 = nb1 + cb - ncol
                nb = nb1 + k - 1
                'циклический цетр символ слева не вылезает за 1-й байт каждой строки
                For i = nb1 To nb Step 1
                    ' In this layout bit 0 of a band byte is its top row, so any set bit 0 in the
                    ' first band means the top row is occupied.
                    If (fnt(i) And 1) = 1 Then Exit Sub
                Next i
                'циклический съдвиг символа вверх
                l = yn \ ncol
                ' Each pass rebuilds one column. Digits are prepended, so character 1 of every
                ' eight is bit 0, and the joined string runs from the top pixel down.
                For j = 1 To ncol Step 1
                    'переводим в двоичный вид в tex1
                    tex1 = ""
                    For nb = nb1 To nb2 Step k
                        tex = ""
                        m = fnt(nb)
                        If m > 127 Then m = m - 128 : tex = "1" + tex Else tex = "0" + tex
                        If m > 63 Then m = m - 64 : tex = "1" + tex Else tex = "0" + tex
                        If m > 31 Then m = m - 32 : tex = "1" + tex Else tex = "0" + tex
                        If m > 15 Then m = m - 16 : tex = "1" + tex Else tex = "0" + tex
                        If m > 7 Then m = m - 8 : tex = "1" + tex Else tex = "0" + tex
                        If m > 3 Then m = m - 4 : tex = "1" + tex Else tex = "0" + tex
                        If m > 1 Then m = m - 2 : tex = "1" + tex Else tex = "0" + tex
                        If m = 1 Then tex = "1" + tex Else tex = "0" + tex

                        tex1 = tex1 + tex
                    Next nb
                    'меняем пиксели отключаем текущий и включаем следующий
                    k1 = Len(tex1)
                    ' Characters 2..l move up one place and character l repeats in place. So rows
                    ' 0..l-2 take the row below, and row l-1 keeps its value. Example l = 3: abcde
                    ' becomes bccde, where a is known to be 0 from the test above.
                    tex21 = Right$(tex1, k1 - l)
                    tex11 = ""
                    For i = 2 To l
                        tex11 = tex11 + Mid$(tex1, i, 1)
                    Next i
                    tex11 = tex11 + Mid$(tex1, l, 1)
                    tex = tex11 + tex21
                    'переводим в двоичение код
                    D = 1
                    For nb = nb1 To nb2 Step k
                        tex1 = Mid$(tex, D, 8)
                        fnt(nb) = 0
                        For m = 1 To 8
                            ' Character m returns as bit m - 1, matching the prepend order used to
                            ' build the string.
                            If Mid$(tex1, m, 1) = "1" Then fnt(nb) = fnt(nb) + 2 ^ (m - 1)
                        Next m
                        D = D + 8
                    Next nb

                    ' Moving both ends on by one byte selects the next column in every band.
                    nb1 = nb1 + 1 : nb2 = nb2 + 1
                Next j

            Case 1 'упаковка функция ИЛИ
                k = ncol
                nb1 = simb * cb
                nb2 = nb1 + cb - ncol
                nb = nb1 + k - 1
                'циклический цетр символ слева не вылезает за 1-й байт каждой строки
                For i = nb1 To nb Step 1
                    ' Same column layout with bit 7 as the top row, so the test looks for values
                    ' above 127, and the string is built by appending.
                    If fnt(i) > 127 Then Exit Sub
                Next i
                'циклический съдвиг символа вверх
                l = yn \ ncol
                For j = 1 To ncol Step 1
                    'переводим в двоичный вид в tex1
                    tex1 = ""
                    For nb = nb1 To nb2 Step k
                        tex = ""
                        m = fnt(nb)
                        If m > 127 Then m = m - 128 : tex = tex + "1" Else tex = tex + "0"
                        If m > 63 Then m = m - 64 : tex = tex + "1" Else tex = tex + "0"
                        If m > 31 Then m = m - 32 : tex = tex + "1" Else tex = tex + "0"
                        If m > 15 Then m = m - 16 : tex = tex + "1" Else tex = tex + "0"
                        If m > 7 Then m = m - 8 : tex = tex + "1" Else tex = tex + "0"
                        If m > 3 Then m = m - 4 : tex = tex + "1" Else tex = tex + "0"
                        If m > 1 Then m = m - 2 : tex = tex + "1" Else tex = tex + "0"
                        If m = 1 Then tex = tex + "1" Else tex = tex + "0"

                        tex1 = tex1 + tex
                    Next nb
                    'меняем пиксели отключаем текущий и включаем следующий
                    k1 = Len(tex1)
                    tex21 = Right$(tex1, k1 - l)
                    tex11 = ""
                    For i = 2 To l
                        tex11 = tex11 + Mid$(tex1, i, 1)
                    Next i
                    tex11 = tex11 + Mid$(tex1, l, 1)
                    tex = tex11 + tex21
                    'переводим в двоичение код
                    D = 1
                    For nb = nb1 To nb2 Step k
                        tex1 = Mid$(tex, D, 8)
                        fnt(nb) = 0
                        For m = 1 To 8
                            ' Character 9 - m returns as bit m - 1, so each slice's first
                            ' character goes back to bit 7, the top row.
                            If Mid$(tex1, 9 - m, 1) = "1" Then fnt(nb) = fnt(nb) + 2 ^ (m - 1)
                        Next m
                        D = D + 8
                    Next nb

                    nb1 = nb1 + 1 : nb2 = nb2 + 1
                Next j

            Case Else 'упаковка функции И и НЕ
                ' In both row layouts a row is k = ncol / 8 whole bytes, so a vertical move is
                ' just byte copies with no bit work.
                nb1 = simb * cb
                k = ncol / 8
                l = yn \ ncol
                nb2 = nb1 + (k - 1)
                'циклический цетр символ слева не вылезает за 1-й байт каждой строки
                For i = nb1 To nb2 Step 1
                    ' Any nonzero byte in the first row means the top row has a pixel, and the
                    ' move is refused.
                    If fnt(i) > 0 Then Exit Sub
                Next i
                'циклический съдвиг символа вверх
                For j = 1 To l Step 1
                    ' Pass j copies row j into row j - 1, for j from 1 to l, so row l keeps its
                    ' bytes and the rows below it are untouched. Example l = 2: row 1 goes to row
                    ' 0, then row 2 to row 1.
                    For i = nb1 To nb2 Step 1
                        fnt(i) = fnt(i + k)
                    Next i

                    nb1 = nb1 + k : nb2 = nb2 + k
                Next j
        End Select

        'изображение трансформированного символаы на экран
        Form1.text1(simb).Font = New Font("Arial", 12, FontStyle.Bold)
        nosave = 1 : nosavesimb = 1

        ' The cyan marker moves up a whole row, ncol cells back in the grid, with the same
        ' save-and-recolour steps as simb_left.
        If resimb = 8 Then
            Form1.picture1(indn).BackColor = Color.FromArgb(oldcolor(indn))                'восстанавливаем цвет пиксела

            indn = indn - ncol

            If Form1.picture1(indn).BackColor = Color.White Then oldcolor(indn) = Col_white : GoTo 22
            If Form1.picture1(indn).BackColor = Color.Yellow Then oldcolor(indn) = Col_yellow : GoTo 22
            If Form1.picture1(indn).BackColor = Color.Red Then oldcolor(indn) = Col_red : GoTo 22
            If Form1.picture1(indn).BackColor = Color.Blue Then oldcolor(indn) = Col_blue : GoTo 22
            If Form1.picture1(indn).BackColor = Color.Beige Then oldcolor(indn) = Col_beige
22:         Form1.picture1(indn).BackColor = Color.Cyan
            xn = xn - ncol 'сдвигаем центр вверх
        End If

        'рисуем новое изображение символа
        showsimb(sb, cb, simb, ncol, nstr, razv)
        readscreen(sb, cb, simb, ncol, nstr, razv)
        savehist(cb, sb, hp)         'запись в буфер истории
    End Sub

    '********************************************************************************
    '********************************************************************************
    '********************************************************************************

    Public Sub simb_down(ByVal sb, ByVal cb, ByVal simb, ByVal ncol, ByVal nstr, ByVal razv, ByVal xn, ByVal yn)
        ' Moves the upper part of the character one row down and clears the top row. There is no
        ' edge test, and the pixel at the end of the moved range is lost. Here too l = yn \ ncol
        ' sets the range.
        Select Case razv
            Case 0 'упаковка 1 бит на пиксел
                k = ncol
                nb1 = simb * cb
                nb2 = nb1 + cb - ncol
                nb = nb1 + k - 1
                l = yn \ ncol
                ' Each pass rebuilds one column from its band bytes, top pixel first, because bit
                ' 0 is the top row and digits are prepended.
                For j = 1 To ncol Step 1
                    'переводим в двоичный вид в tex1
                    tex1 = ""
                    For nb = nb1 To nb2 Step k
                        tex = ""
                        m = fnt(nb)
                        If m > 127 Then m = m - 128 : tex = "1" + tex Else tex = "0" + tex
                        If m > 63 Then m = m - 64 : tex = "1" + tex Else tex = "0" + tex
                        If m > 31 Then m = m - 32 : tex = "1" + tex Else tex = "0" + tex
                        If m > 15 Then m = m - 16 : tex = "1" + tex Else tex = "0" + tex
                        If m > 7 Then m = m - 8 : tex = "1" + tex Else tex = "0" + tex
                        If m > 3 Then m = m - 4 : tex = "1" + tex Else tex = "0" + tex
                        If m > 1 Then m = m - 2 : tex = "1" + tex Else tex = "0" + tex
                        If m = 1 Then tex = "1" + tex Else tex = "0" + tex

                        tex1 = tex1 + tex
                    Next nb
                    'меняем пиксели отключаем текущий и включаем следующий
                    k1 = Len(tex1)
                    ' The column becomes a 0, then characters 1..l-1, then everything after l, so
                    ' old character l is dropped. Example l = 3: abcde becomes 0abde. With l = 0
                    ' the string gains a character, the whole column moves down, and its last
                    ' pixel falls beyond the bytes written back.
                    tex21 = Right$(tex1, k1 - l)
                    tex11 = "0"
                    For i = 2 To l
                        tex11 = tex11 + Mid$(tex1, i - 1, 1)
                    Next i
                    tex = tex11 + tex21
                    'переводим в двоичение код
                    D = 1
                    For nb = nb1 To nb2 Step k
                        tex1 = Mid$(tex, D, 8)
                        fnt(nb) = 0
                        For m = 1 To 8
                            ' Character m returns as bit m - 1, so the top pixel goes back to bit
                            ' 0.
                            If Mid$(tex1, m, 1) = "1" Then fnt(nb) = fnt(nb) + 2 ^ (m - 1)
                        Next m
                        D = D + 8
                    Next nb

                    nb1 = nb1 + 1 : nb2 = nb2 + 1
                Next j

            Case 1 'упаковка функция ИЛИ
                k = ncol
                nb1 = simb * cb
                nb2 = nb1 + cb - ncol
                nb = nb1 + k - 1
                'циклический цетр символ
                l = yn \ ncol
                ' Same as case 0 but bit 7 is the top row, so digits are appended, and each slice
                ' is read back through character 9 - m.
                For j = 1 To ncol Step 1
                    'переводим в двоичный вид в tex1
                    tex1 = ""
                    For nb = nb1 To nb2 Step k
                        tex = ""
                        m = fnt(nb)
                        If m > 127 Then m = m - 128 : tex = tex + "1" Else tex = tex + "0"
                        If m > 63 Then m = m - 64 : tex = tex + "1" Else tex = tex + "0"
                        If m > 31 Then m = m - 32 : tex = tex + "1" Else tex = tex + "0"
                        If m > 15 Then m = m - 16 : tex = tex + "1" Else tex = tex + "0"
                        If m > 7 Then m = m - 8 : tex = tex + "1" Else tex = tex + "0"
                        If m > 3 Then m = m - 4 : tex = tex + "1" Else tex = tex + "0"
                        If m > 1 Then m = m - 2 : tex = tex + "1" Else tex = tex + "0"
                        If m = 1 Then tex = tex + "1" Else tex = tex + "0"

                        tex1 = tex1 + tex
                    Next nb
                    'меняем пиксели отключаем текущий и включаем следующий
                    k1 = Len(tex1)
                    tex21 = Right$(tex1, k1 - l)
                    tex11 = "0"
                    For i = 2 To l
                        tex11 = tex11 + Mid$(tex1, i - 1, 1)
                    Next i
                    tex = tex11 + tex21
                    'переводим в двоичение код
                    D = 1
                    For nb = nb1 To nb2 Step k
                        tex1 = Mid$(tex, D, 8)
                        fnt(nb) = 0
                        For m = 1 To 8
                            If Mid$(tex1, 9 - m, 1) = "1" Then fnt(nb) = fnt(nb) + 2 ^ (m - 1)
                        Next m
                        D = D + 8
                    Next nb

                    nb1 = nb1 + 1 : nb2 = nb2 + 1
                Next j

            Case Else 'упаковка функции И и НЕ
                ' Row layouts: nb1 starts at row l and the passes climb to row 0, copying each row
                ' from the one above before that row is itself overwritten.
                k = ncol \ 8
                l = yn \ ncol

                nb1 = simb * cb + k * l
                nb2 = nb1 + (k - 1)
                k1 = simb * cb
                'циклический сдвиг вниз
                For j = l To 0 Step -1
                    For i = nb1 To nb2 Step 1
                        ' Row 0, where nb1 equals the character's first byte k1, is cleared
                        ' instead of copied. Example l = 2: row 2 takes row 1, row 1 takes row 0,
                        ' row 0 becomes empty.
                        If nb1 = k1 Then fnt(i) = 0 : GoTo 33
                        fnt(i) = fnt(i - k)
33:                 Next i
                    nb1 = nb1 - k : nb2 = nb2 - k
                Next j
        End Select

        'изображение трансформированного символаы на экран
        Form1.text1(simb).Font = New Font("Arial", 12, FontStyle.Bold)
        nosave = 1 : nosavesimb = 1

        ' The cyan marker moves one row down, ncol cells forward, with the same save-and-recolour
        ' steps as the other shifts.
        If resimb = 8 Then
            Form1.picture1(indn).BackColor = Color.FromArgb(oldcolor(indn))                'восстанавливаем цвет пиксела

            indn = indn + ncol

            If Form1.picture1(indn).BackColor = Color.White Then oldcolor(indn) = Col_white : GoTo 22
            If Form1.picture1(indn).BackColor = Color.Yellow Then oldcolor(indn) = Col_yellow : GoTo 22
            If Form1.picture1(indn).BackColor = Color.Red Then oldcolor(indn) = Col_red : GoTo 22
            If Form1.picture1(indn).BackColor = Color.Blue Then oldcolor(indn) = Col_blue : GoTo 22
            If Form1.picture1(indn).BackColor = Color.Beige Then oldcolor(indn) = Col_beige
22:         Form1.picture1(indn).BackColor = Color.Cyan
            xn = xn + ncol 'сдвигаем центр вниз
        End If

        'рисуем новое изображение символа
        showsimb(sb, cb, simb, ncol, nstr, razv)
        readscreen(sb, cb, simb, ncol, nstr, razv)
        savehist(cb, sb, hp)         'запись в буфер истории
    End Sub
    '********************************************************************************
    '********************************************************************************
    '********************************************************************************

    Public Sub newline(ByRef clik, ByVal Index, ByVal ncol, ByVal nstr, ByRef xn, ByRef yn)
        'Выполняет рисование линий
        'проверка на исходную активацию функции
        If clik = 0 Or clik > 2 Then clik = 0 : GoTo 5
        ' A clik of 0 or above 2 only resets the counter. On clik 1 the start cell goes into indn,
        ' its column and row into the ByRef xn and yn, and it is marked in clr and recoloured. The
        ' call then always ends, because even a cell in none of the listed colours reaches the
        ' indn = Index test below and returns there.
        If clik = 1 Then
            indn = Index 'запоминаем позиции первой точки линии
            xn = indn Mod ncol
            yn = indn \ ncol
            clr(indn) = True
            ' Yellow and red cells become red, white and beige cells blue; the jump after each
            ' match keeps a just-recoloured cell from being tested again.
            If Form1.picture1(indn).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_red) : GoTo 5
            If Form1.picture1(indn).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_red) : GoTo 5
            If Form1.picture1(indn).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_blue) : GoTo 5
            If Form1.picture1(indn).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_blue) : GoTo 5
        End If
        ' A second click on the start cell draws nothing and sets clik back to 1 instead of
        ' clearing it.
        If indn = Index Then clik = 1 : GoTo 5
        indk = Index  'запоминаем позиции второй точки линии
        ' Endpoints are kept as column = index Mod ncol and row = index \ ncol, so dx and dy count
        ' cells.
        xk = indk Mod ncol
        yk = indk \ ncol
        dx = xk - xn
        dy = yk - yn

        ' The longer axis drives the loop: one cell per step along it, while the other offset is
        ' the slope times the step. A tie in length goes to the Else branch, which then steps
        ' diagonally.
        If Math.Abs(dx) > Math.Abs(dy) Then 'dx>dy
            dy = dy / Math.Abs(dx)
            D = Math.Abs(dx)
            If dx > 0 Then dx = 1
            If dx < 0 Then dx = -1
            ' Example ncol = 16, from (0,0) to (4,1): the slope is 0.25, and the rows come out as
            ' CInt 0.25 = 0, 0.5 = 0, 0.75 = 1, 1 = 1. That gives cells indn+1, indn+2, indn+19
            ' and indn+20.
            For j = 1 To D Step 1
                ' Each offset is rounded to a whole cell, with halves going to the even number.
                l = CInt(dy * j) * ncol
                k = dx * j
                ' indn stays the start cell in this branch and every cell is found by offset from
                ' it, so rounding never builds up.
                i = indn + k + l
                clr(i) = True
                If Form1.picture1(i).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(i).BackColor = Color.FromArgb(Col_red)
                ' These tests run in sequence without jumps, so a yellow cell just turned red also
                ' passes the red test, which only sets red again.
                If Form1.picture1(i).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(i).BackColor = Color.FromArgb(Col_red)
                If Form1.picture1(i).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(i).BackColor = Color.FromArgb(Col_blue)
                If Form1.picture1(i).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(i).BackColor = Color.FromArgb(Col_blue)
            Next j

        Else 'dx<dy
            ' Here dy becomes a whole row, plus or minus ncol, and dx the column fraction per row.
            ' indn itself is advanced each step, so after the loop it points at the last cell
            ' drawn, not the start.
            dx = dx / Math.Abs(dy)
            D = Math.Abs(dy)
            If dy > 0 Then dy = ncol
            If dy < 0 Then dy = -ncol
            For j = 1 To D Step 1
                indn = indn + dx + dy
                clr(indn) = True
                If Form1.picture1(indn).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_red)
                If Form1.picture1(indn).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_red)
                If Form1.picture1(indn).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_blue)
                If Form1.picture1(indn).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_blue)
            Next j

        End If

        ' sb, cb, simb and razv are not parameters of this routine; the shared values of those
        ' names decide where readscreen writes.
        readscreen(sb, cb, simb, ncol, nstr, razv)
        savehist(cb, sb, hp)         'запись в буфер истории
        ' Zeroing clik ends the two-click sequence, so a finished line leaves no start point
        ' pending.
        clik = 0
5:
    End Sub

    '*****************************************************************

    Public Sub newline2(ByRef clik, ByVal Index, ByVal ncol, ByVal nstr, ByRef xn, ByRef yn)
        'выполняется рисоваие по точкам
        'Выполняет рисование линий
        'проверка на исходную активацию функции
        If clik = 0 Then GoTo 3
        ' Chained-line mode: clik 0 does nothing, and clik 1 records the start as newline does.
        ' Any later click draws a segment from the last point and makes its end the next start.
        ' clik is never reset here, so segments keep chaining until another routine changes it.
        If clik = 1 Then
            indn = Index 'запоминаем позиции первой точки линии
            xn = indn Mod ncol
            yn = indn \ ncol
            clr(indn) = True

            If Form1.picture1(indn).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_red) : GoTo 3
            If Form1.picture1(indn).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_red) : GoTo 3
            If Form1.picture1(indn).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_blue) : GoTo 3
            If Form1.picture1(indn).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_blue) : GoTo 3
        End If

        ' A click on the end of the previous segment draws nothing; indk keeps that end across
        ' calls.
        If indk = Index Then GoTo 3
        indk = Index  'запоминаем позиции второй точки линии
        xk = indk Mod ncol
        yk = indk \ ncol
        dx = xk - xn
        dy = yk - yn

        ' The segment is traced as in newline: the longer axis is stepped one cell at a time with
        ' the other offset rounded by CInt, or, when it is not longer, indn is walked a row at a
        ' time.
        If Math.Abs(dx) > Math.Abs(dy) Then 'dx>dy
            dy = dy / Math.Abs(dx)
            D = Math.Abs(dx)
            If dx > 0 Then dx = 1
            If dx < 0 Then dx = -1
            For j = 1 To D Step 1
                l = CInt(dy * j) * ncol
                k = dx * j
                i = indn + k + l
                clr(i) = True

                If Form1.picture1(i).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(i).BackColor = Color.FromArgb(Col_red)
                If Form1.picture1(i).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(i).BackColor = Color.FromArgb(Col_red)
                If Form1.picture1(i).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(i).BackColor = Color.FromArgb(Col_blue)
                If Form1.picture1(i).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(i).BackColor = Color.FromArgb(Col_blue)
            Next j

        Else 'dx<dy
            dx = dx / Math.Abs(dy)
            D = Math.Abs(dy)
            If dy > 0 Then dy = ncol
            If dy < 0 Then dy = -ncol
            For j = 1 To D Step 1
                indn = indn + dx + dy
                clr(indn) = True
                If Form1.picture1(indn).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_red)
                If Form1.picture1(indn).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_red)
                If Form1.picture1(indn).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_blue)
                If Form1.picture1(indn).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(indn).BackColor = Color.FromArgb(Col_blue)
            Next j

        End If
        ' The end point becomes the next start in both forms: the xn/yn pair returned to the
        ' caller and the shared indn. The two must stay in step, since the next segment reads
        ' both.
        xn = xk : yn = yk  'перемещаем начальную точку в конечную точку 
        indn = Index
        readscreen(sb, cb, simb, ncol, nstr, razv)
        savehist(cb, sb, hp)         'запись в буфер истории
3:
    End Sub

    '*****************************************************************

    Public Sub fill(ByVal Index, ByVal nstr, ByVal ncol)
        'начинаем рекурсивно проверять аждый следующий бит,
        'если он не закрашен то закрашиваем его 
        'и помещаем в стек
        'затем извлекаем очередной элемент из стека
        'и снова проверяем
        If clr(Index) = True Then Exit Sub
        ' Four-neighbour flood fill that uses the masst stack instead of recursion. Starting on a
        ' cell already set in clr does nothing at all, not even a history entry. A cell is painted
        ' when it is popped, so a cell pushed twice is painted once.
        i = Index
        ' sp is both the stack height and the next free slot. push and pop pass the cell through
        ' the shared i, so i must hold the cell before each push.
        sp = 0

        push(i, sp)

        While sp > 0
            pop(i, sp)

            ' A duplicate popped after it was already painted skips the recolour but still goes
            ' through the edge and neighbour tests below.
            If clr(i) = False Then
                clr(i) = True
                If Form1.picture1(i).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(i).BackColor = Color.FromArgb(Col_red) : GoTo 4
                If Form1.picture1(i).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(i).BackColor = Color.FromArgb(Col_red) : GoTo 4
                If Form1.picture1(i).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(i).BackColor = Color.FromArgb(Col_blue) : GoTo 4
                If Form1.picture1(i).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(i).BackColor = Color.FromArgb(Col_blue) : GoTo 4
            End If
4:          If i Mod ncol = ncol - 1 Then GoTo 10
            ' Before each neighbour, the current cell is tested for lying on that edge: last
            ' column, top row, first column, bottom row. Touching any edge means the outline is
            ' open, so the fill stops with a warning, and the cells painted so far stay painted. i
            ' is stepped to each neighbour and back because push reads i.
            i = i + 1
            If clr(i) = False Then push(i, sp)
            i = i - 1
            If i < ncol Then GoTo 10
            i = i - ncol
            If clr(i) = False Then push(i, sp)
            i = i + ncol
            If i Mod ncol = 0 Then GoTo 10
            i = i - 1
            If clr(i) = False Then push(i, sp)
            i = i + 1
            ' (nstr - 1) * ncol is the first cell of the bottom row; a 16 by 16 grid gives 240.
            If i >= ((nstr - 1) * ncol) Then GoTo 10
            i = i + ncol
            If clr(i) = False Then push(i, sp)
            i = i - ncol

        End While

        ' Both exits end the fill mode through massimb_off, then pack clr into fnt and save
        ' history, so a fill that stopped at an edge is still recorded.
        massimb_off(resimb, clik, oldcenter)

        readscreen(sb, cb, simb, ncol, nstr, razv)
        savehist(cb, sb, hp)
        Exit Sub

10:     tex = "Отсутствует или нарушена граница " + vbCr
        tex = tex + "области заливки. Конец операции."
        ' Reached from any of the four edge tests; the message says the fill boundary is missing
        ' or broken and that the operation ends.
        MsgBox(tex, MsgBoxStyle.Exclamation, "Предупреждение")
        massimb_off(resimb, clik, oldcenter)

        readscreen(sb, cb, simb, ncol, nstr, razv)
        savehist(cb, sb, hp)
    End Sub

    '*****************************************************************

    Public Sub push(ByVal Index, ByRef sp)
        ' Stores the shared i, not the Index argument, at slot sp and then raises sp. masst must
        ' be large enough for the deepest stack a fill can reach, duplicates included.
        masst(sp) = i
        sp = sp + 1 'увеличиваем указатель стека на единицу
    End Sub

    '*****************************************************************

    Public Sub pop(ByVal Index, ByRef sp)
        sp = sp - 1 'уменьшаем указатель стека на единицу
        ' Lowers sp first and then reads that slot into the shared i; the Index argument is not
        ' used. fill pops only while sp > 0, so sp does not drop below 0 there.
        i = masst(sp)
    End Sub

    '*****************************************************************

    Public Sub readscreen(ByVal sb, ByVal cb, ByVal simb, ByVal ncol, ByVal nstr, ByVal razv)
        'процедура считывает экрана и помещает его в буфер шрифта
        If razv > 1 Then
            ' Rebuilds every byte of one character, starting at sb, from the clr flags. Every byte
            ' is zeroed before its bits are summed, so cleared cells also clear bits. Here, for
            ' razv 2 and 3, each row gives ncol \ 8 bytes of eight neighbouring cells.
            k = ncol \ 8
            For jj = 0 To nstr - 1
                itemp = jj * ncol
                ' Columns past the last multiple of eight are not read in the row layouts.
                For ii = 0 To (ncol \ 8) - 1
                    ' Example ncol = 16, row jj = 1, byte ii = 1: cells 24..31 go to fnt(sb + 3),
                    ' with cell 24 as bit 7 for razv 2 or bit 0 for razv 3.
                    ind = ii * 8 + itemp
                    nb = (jj * k + ii) + sb
                    fnt(nb) = 0
                    For c = 0 To 7
                        index1 = ind + c
                        If clr(index1) = True Then
                            If razv = 3 Then fnt(nb) = fnt(nb) + 2 ^ c Else fnt(nb) = fnt(nb) + 2 ^ (7 - c)
                        End If
                    Next c
                Next ii
            Next jj

        Else
            ' Column layouts: band jj covers rows 8*jj to 8*jj+7 and gives one byte per column;
            ' rows past the last full band are not read.
            For jj = 0 To (nstr \ 8) - 1
                itemp = (jj * ncol) * 8
                For ii = 0 To ncol - 1
                    ind = ii + itemp
                    nb = ii + (jj * ncol) + sb
                    fnt(nb) = 0
                    For c = 0 To 7
                        ' Example ncol = 16, band 1, column 3: cells 131, 147, up to 243 (rows 8
                        ' to 15) fill fnt(sb + 19), with row 8 as bit 0 for razv 0 or bit 7 for
                        ' razv 1.
                        index1 = ind + c * ncol
                        If clr(index1) = True Then
                            If razv = 0 Then fnt(nb) = fnt(nb) + 2 ^ c Else fnt(nb) = fnt(nb) + 2 ^ (7 - c)
                        End If
                    Next c
                Next ii
            Next jj

        End If

    End Sub

    '*****************************************************************

    Public Sub circ(ByRef clik, ByVal Index)
        'рисование кружочка
        If clik = 1 Then
            ' First click: the centre goes into the shared indn, xn and yn, and its saved colour
            ' into oldcenter for massimb_off to put back. The cell turns cyan, and nothing is
            ' drawn or saved yet.
            indn = Index
            xn = indn Mod ncol
            yn = indn \ ncol
            oldcenter = oldcolor(indn)
            Form1.picture1(indn).BackColor = Color.Cyan
            Exit Sub
        Else
            ' Any clik other than 1 draws the circle around the centre stored by the first click.
            indmax = nstr * ncol
            nosavesimb = 1
            indk = Index
            ' r2 keeps the square of the full radius while r is cut to three quarters of it. Three
            ' quarters exceeds 1/√2 ≈ 0.707, so walking x from 0 to that bound covers an eighth of
            ' the circle, and symmetry plots the rest. r is shared and stays reduced after the
            ' call.
            r2 = r ^ 2
            r = r * 3 / 4
            xi = 0 : yi = 0
            For xi = 0 To r
                ' Example r = 4: r2 = 16, the bound becomes 3, and x = 0..3 gives y = 4, 3.87,
                ' 3.46 and 2.65; each step plots up to eight points, (±x, ±y) and (±y, ±x).
                yi = Math.Sqrt(r2 - xi ^ 2)
                'левая верхняя
                indk = indn + xi - yi * ncol
                ' A negative index lies above the grid and is skipped; the column guard keeps a
                ' point right of the centre from wrapping into the next row.
                If indk < 0 Then GoTo 5
                If xn + xi <= ncol - 1 Then
                    clr(indk) = True
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 5
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 5
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 5
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 5
                End If

5:              'левая нижняя
                indk = indn - xi - yi * ncol
                If indk < 0 Then GoTo 20
                ' xn >= xi keeps a point left of the centre from crossing the first column and
                ' wrapping into the previous row.
                If xn >= xi Then
                    clr(indk) = True
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 20
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 20
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 20
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 20
                End If
20:             'правая верхяя
                indk = indn - xi + yi * ncol
                ' Points at or past indmax = nstr * ncol lie below the grid and are skipped.
                If indk >= indmax Then GoTo 35
                If xn >= xi Then
                    clr(indk) = True
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 35
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 35
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 35
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 35
                End If
35:             'правая нижняя
                indk = indn + xi + yi * ncol
                If indk >= indmax Then GoTo 50
                If xn + xi <= ncol - 1 Then
                    clr(indk) = True
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 50
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 50
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 50
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 50
                End If
50:             'левая верхняя
                ' The next four points swap the roles of x and y to give the mirrored octants,
                ' with the same index and column guards using yi as the horizontal offset.
                indk = indn + yi - xi * ncol
                If indk < 0 Then GoTo 65
                If xn + yi <= ncol - 1 Then
                    clr(indk) = True
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 65
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 65
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 65
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 65
                End If
65:             'левая нижняя
                indk = indn - yi - xi * ncol
                If indk < 0 Then GoTo 80
                If xn >= yi Then
                    clr(indk) = True
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 80
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 80
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 80
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 80
                End If
80:             'правая верхяя
                indk = indn - yi + xi * ncol
                If indk >= indmax Then GoTo 95
                If xn >= yi Then
                    clr(indk) = True
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 95
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 95
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 95
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 95
                End If
95:             'правая нижняя
                indk = indn + yi + xi * ncol
                If indk >= indmax Then GoTo 110
                If xn + yi <= ncol - 1 Then
                    clr(indk) = True
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_yellow) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 110
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_red) : GoTo 110
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_white) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 110
                    If Form1.picture1(indk).BackColor = Color.FromArgb(Col_beige) Then Form1.picture1(indk).BackColor = Color.FromArgb(Col_blue) : GoTo 110
                End If
110:        Next xi
        End If
        ' Only the drawing path gets here, since the first click leaves through Exit Sub;
        ' readscreen packs the circle into fnt and savehist records it.
        readscreen(sb, cb, simb, ncol, nstr, razv)
        savehist(cb, sb, hp)
    End Sub

End Module
