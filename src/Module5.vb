''' <summary>
''' Converts each of the 256 glyphs of the bitmap font held in the shared array fnt to a new cell
''' size, then refreshes the editor form. resizefont backs the old glyphs up into fntin and clears
''' fnt. For each glyph it calls resizeg, which rescales the width into fnt, and then resizev, which
''' rescales the height in place in fnt. That order matters because resizev reads the width-adjusted
''' data. razv picks one of four packings: 0 and 1 store 8-row bands as one byte per column, 2 and 3
''' store each row as bytes of horizontal bits, and the two values of each pair differ in bit order.
''' </summary>
Module Module5
    Public Sub resizefont(ByRef ncol, ByRef nstr, ByRef ncolin, ByRef nstrin, ByRef ncolout, ByRef nstrout, ByRef razv, ByRef cb, ByRef cbin, ByRef cbout)
        ' Does nothing while tip holds "end".
        If tip = "end" Then Exit Sub
        simb = 0
        ' Moves the whole glyph buffer into fntin and zeroes fnt, so the resized glyphs are built
        ' in a clean buffer; clr is also cleared for its first 2688 entries.
        For i = 0 To 86016
            fntin(i) = fnt(i) : fnt(i) = 0
            If i < 2688 Then clr(i) = False
        Next i

        ' The ByRef parameters hand the new geometry back: the current size becomes the input size
        ' and the requested out size becomes current, so the caller's variables change too.
        ncolin = ncol
        nstrin = nstr
        cbin = cb
        ncol = ncolout
        nstr = nstrout
        cb = cbout
        Form1.newpicture(ncol, nstr)
        simb = 0
        ' Each glyph from 0 to 255 gets its width changed first and then its height.
        Do
            resizeg(simb, razv, cbin, cbout, kg, kv, ncolin, nstrin, ncolout, nstrout)
            resizev(simb, razv, cbin, cbout, kg, kv, ncolin, nstrin, ncolout, nstrout)
            simb = simb + 1
        Loop Until simb > 255

        GenNull = False

        ' razv 0 and 1 are labelled as vertical layouts 1 and 2, and razv 2 and 3 as horizontal
        ' layouts 1 and 2; any other value leaves tex as it was.
        If razv = 0 Then tex = "вертикальная 1  "
        If razv = 1 Then tex = "вертикальная 2  "
        If razv = 2 Then tex = "горизонтальная 1"
        If razv = 3 Then tex = "горизонтальная 2"
        Form1.Label3.Text = "Шрифт " & ncol & " x " & nstr & ", " & tex
        Form1.Label3.Visible = True

        ' Gives black text to every glyph button whose glyph has at least one nonzero byte; codes
        ' below 32 and from 127 to 191 also get Chr(149) as their button text.
        simb = 0
        Do
            nb = simb * cb
            nb1 = nb + cb - 1
            For i = nb To nb1
                If fnt(i) > 0 Then
                    Form1.text1(simb).ForeColor = Color.Black
                    If simb > 126 And simb < 192 Then
                        Form1.text1(simb).Text = Chr(149)
                    End If
                    If simb < 32 Then
                        Form1.text1(simb).Text = Chr(149)
                    End If
                    Exit For
                End If
            Next i
            simb = simb + 1
        Loop Until simb > 255
        ' Selects glyph 0 again, highlights its button, resets the history for its byte range and
        ' draws it.
        simb = 0 : oldsimb = 0 : nosave = 0
        Form1.text1(simb).BackColor = Color.Red
        sb = simb * cb
        Call newhist(cb, sb, hp)
        nb = sb
        Call showsimb(sb, cb, simb, ncol, nstr, razv)
        nosavesimb = 0
    End Sub
    '''''''''''''''''''''''''''''''''' R E S I Z E G '''''''''''''''''''''''''''''''''''''''''''''''''
    Sub resizeg(ByVal simb, ByVal razv, ByVal cbin, ByVal cbout, ByVal kg, ByVal kv, ByVal ncolin, ByVal nstrin, ByVal colout, ByVal nstrout)
        'Необходимо найти общий делитель,необходимо ,чтобы размер горизонтали(вертикали) ввыходного символа
        'был кратен минимум 8

        nb = 32
        Do
            nb1 = ncolin Mod nb : nb2 = ncolout Mod nb
            If nb1 = 0 And nb2 = 0 Then Exit Do
            nb = nb / 2
        Loop
        ' Example: 8 columns in and 12 out fail at 32, 16 and 8 (12 Mod 8 is 4) and stop at nb =
        ' 4, giving dj = 2 and di = 1, so every pair of input columns becomes three output
        ' columns.
        dj = ncolin / nb
        di = ncolout / nb - dj

        kg = ncolout / ncolin
        If razv > 1 Then GoTo Labe_vertical
        ' For the band layouts the bit walk starts at bit 1 for razv 0 and at bit 128 for razv 1;
        ' vbyt is the number of 8-row bands, each holding one byte per column.
        If razv = 0 Then vbit = 1 Else vbit = 128
        vbyt = nstrin \ 8
        'Перебираем все строки по старой оригинальной картинке
        'Входное изображение
        nb1 = simb * cbin : nb2 = simb * cbout
        ' Equal widths need no horizontal work, so the glyph is copied byte for byte and only
        ' resizev changes it.
        If ncolin = ncolout Then
            i = nb1 : j = nb2
            For l = 0 To cbin - 1
                fnt(j + l) = fntin(i + l)
            Next l
            Exit Sub
        End If

        ' With three input columns per group, whole column bytes are copied: dj bytes in order,
        ' then the last of them repeated di times. The group restarts until ncolout bytes are
        ' written, and then nb1 and nb2 step to the next band.
        If dj = 3 Then
            For m = 1 To vbyt
                i = nb1 : j = nb2
                l = 1
                n = dj
                k = di
                Do While l <= ncolout
                    If n > 0 Then
                        fnt(j) = fntin(i)
                        n = n - 1
                        i = i + 1
                        j = j + 1
                        l = l + 1
                    End If
                    If l <= ncolout Then
                        If n = 0 And k > 0 Then
                            fnt(j) = fntin(i - 1)
                            k = k - 1
                            j = j + 1
                            l = l + 1
                        End If
                        If l <= ncolout And k = 0 Then
                            n = dj
                            k = di
                        End If
                    End If
                Loop
                nb1 = nb1 + ncolin
                nb2 = nb2 + ncolout
            Next m
            Exit Sub
        End If
        ' Other ratios are handled one bit at a time. For each band the columns are walked once
        ' per value of vbit, and an input byte is copied whole to its positions only when the
        ' current bit is set in it; l is advanced inside the inner loop as well as by Next l.
        For n = 1 To vbyt
            '''''''''''''''''''''''''''' C O L 0 2'''''''''''''''''''''''''''''''''''''''''''''''''''
            'Старый анализ колонок
col02:
            i = nb1 : j = nb2
            For l = 1 To ncolout
                For nb = 1 To dj
                    If fntin(i) And vbit Then k = 1 Else k = 0
                    If k = 1 Then
                        fnt(j) = fntin(i)
                    End If
                    j = j + 1 : i = i + 1 : l = l + 1
                Next nb
                For nb = 1 To di
                    If k = 1 Then
                        fnt(j) = fntin(i - 1)
                    End If
                    j = j + 1
                Next nb

            Next l
            ' vbit walks from 1 up to 128 for razv 0, or from 128 down to 1 and then 0 for razv 1,
            ' and the pass with 0 writes nothing. Until the last bit is done, the same band is
            ' scanned again via col02.
            If (vbit = 128 And razv = 0) Or (vbit = 0 And razv = 1) Then
            Else
                If razv = 0 Then
                    vbit = vbit * 2
                Else
                    vbit = vbit \ 2
                End If
                GoTo col02
            End If

            nb1 = nb1 + ncolin : nb2 = nb2 + ncolout
            If razv = 0 Then vbit = 1 Else vbit = 128
        Next n
        Exit Sub


' Row layouts: each of the input rows is vbyt bytes wide; it is unpacked to a 0/1 string,
' stretched, and packed back into fnt at j, one output row after another.
Labe_vertical:    'подпрограмма ресайзинга по вертикали
        vbyt = ncolin \ 8

        j = simb * cbout : i = simb * cbin
        offs = i + cbin - 1
        Do
            nb = i
            Stroka = ""
            For l = 1 To vbyt
                ' razv 3 unpacks least significant bit first and other values most significant bit
                ' first; the packing below uses the same order, so bits keep their positions.
                If razv = 3 Then Call bytev0(tex, nb) Else Call bytev1(tex, nb)
                Stroka = Stroka & tex
                nb = nb + 1
            Next l

            strokaout = ""
            ' Copies dj characters, then repeats the last of them di times; with dj = 2 and di = 1
            ' the string 10110100 becomes 100111011000.
            For l = 1 To ncolin
                For nb1 = 1 To dj : tex = Mid(Stroka, l, 1) : strokaout = strokaout & tex : l = l + 1 : Next nb1 : l = l - 1
                tex = Mid(Stroka, l, 1)
                For nb1 = 1 To di : strokaout = strokaout & tex : Next nb1
            Next l

            nb1 = Len(strokaout)
            ' Takes eight characters per byte because l also moves by 7 inside the loop; a short
            ' final chunk leaves its missing bits at 0.
            For l = 1 To nb1
                tex = Mid(strokaout, l, 8)
                If razv = 3 Then
                    byt = 0
                    If Mid(tex, 1, 1) = "1" Then byt = byt + 1
                    If Mid(tex, 2, 1) = "1" Then byt = byt + 2
                    If Mid(tex, 3, 1) = "1" Then byt = byt + 4
                    If Mid(tex, 4, 1) = "1" Then byt = byt + 8
                    If Mid(tex, 5, 1) = "1" Then byt = byt + 16
                    If Mid(tex, 6, 1) = "1" Then byt = byt + 32
                    If Mid(tex, 7, 1) = "1" Then byt = byt + 64
                    If Mid(tex, 8, 1) = "1" Then byt = byt + 128
                Else
                    byt = 0
                    If Mid(tex, 1, 1) = "1" Then byt = byt + 128
                    If Mid(tex, 2, 1) = "1" Then byt = byt + 64
                    If Mid(tex, 3, 1) = "1" Then byt = byt + 32
                    If Mid(tex, 4, 1) = "1" Then byt = byt + 16
                    If Mid(tex, 5, 1) = "1" Then byt = byt + 8
                    If Mid(tex, 6, 1) = "1" Then byt = byt + 4
                    If Mid(tex, 7, 1) = "1" Then byt = byt + 2
                    If Mid(tex, 8, 1) = "1" Then byt = byt + 1
                End If
                fnt(j) = byt : j = j + 1 : l = l + 7
            Next l
            ' Stops after the row that ends at offs, the last byte of the input glyph.
            i = i + vbyt
        Loop Until i > offs

    End Sub

    '''''''''''''''''''''''''''''''''' R E S I Z E V '''''''''''''''''''''''''''''''''''''''''''''''''
    Sub resizev(ByVal simb, ByVal razv, ByVal cbin, ByVal cbout, ByVal kg, ByVal kv, ByVal ncolin, ByVal nstrin, ByVal colout, ByVal nstrout)

        ' Runs on fnt after resizeg, so the glyph is still nstrin rows high but already ncolout
        ' wide; nb, dj and di come from the two heights the same way resizeg gets them from the
        ' widths.
        kv = nstrout / nstrin
        vbyt = nstrin \ 8

        nb = 32
        Do
            nb1 = nstrin Mod nb : nb2 = nstrout Mod nb
            If nb1 = 0 And nb2 = 0 Then Exit Do
            nb = nb / 2
        Loop

        dj = nstrin / nb
        di = nstrout / nb - dj

        If razv > 1 Then GoTo Labe_gorizontal
        j = simb * cbout
        nb = j : offs = 0
        ' Band layouts: each of the ncolout columns is read as vbyt bytes spaced ncolout apart,
        ' giving a vertical bit string that is stretched and written back down the same column.
        Do
            nb = j + offs
            colon = ""
            For l = 1 To vbyt
                If razv = 0 Then Call bytev0(tex, nb) Else Call bytev1(tex, nb)
                colon = colon & tex
                nb = nb + ncolout
            Next l

            colonout = ""
            For l = 1 To nstrin
                For nb1 = 1 To dj : tex = Mid(colon, l, 1) : colonout = colonout & tex : l = l + 1 : Next nb1 : l = l - 1
                tex = Mid(colon, l, 1)
                For nb1 = 1 To di : colonout = colonout & tex : Next nb1
            Next l

            nb1 = Len(colonout)
            ' Each column is fully read before it is overwritten, and only that column's positions
            ' are written, which lets the stretch work in place; the longer output runs on into
            ' the later bands.
            nb = j + offs
            For i = 1 To nb1
                tex = Mid(colonout, i, 8)
                If razv = 0 Then
                    byt = 0
                    If Mid(tex, 1, 1) = "1" Then byt = byt + 1
                    If Mid(tex, 2, 1) = "1" Then byt = byt + 2
                    If Mid(tex, 3, 1) = "1" Then byt = byt + 4
                    If Mid(tex, 4, 1) = "1" Then byt = byt + 8
                    If Mid(tex, 5, 1) = "1" Then byt = byt + 16
                    If Mid(tex, 6, 1) = "1" Then byt = byt + 32
                    If Mid(tex, 7, 1) = "1" Then byt = byt + 64
                    If Mid(tex, 8, 1) = "1" Then byt = byt + 128
                Else
                    byt = 0
                    If Mid(tex, 1, 1) = "1" Then byt = byt + 128
                    If Mid(tex, 2, 1) = "1" Then byt = byt + 64
                    If Mid(tex, 3, 1) = "1" Then byt = byt + 32
                    If Mid(tex, 4, 1) = "1" Then byt = byt + 16
                    If Mid(tex, 5, 1) = "1" Then byt = byt + 8
                    If Mid(tex, 6, 1) = "1" Then byt = byt + 4
                    If Mid(tex, 7, 1) = "1" Then byt = byt + 2
                    If Mid(tex, 8, 1) = "1" Then byt = byt + 1
                End If
                fnt(nb) = byt : nb = nb + ncolout
                i = i + 7
            Next i
            offs = offs + 1
        Loop Until offs = ncolout

        Exit Sub

' Row layouts: for each of the vbyt byte columns and each bit in it, the bit is read from all
' nstrin rows at stride vbyt, stretched to the new height, and then set or cleared in that same
' bit down the rows.
Labe_gorizontal:
        vbyt = ncolout \ 8


        offs = vbyt
        If razv = 3 Then vbit = 1 Else vbit = 128
        nb = simb * cbout : nb2 = nb + cbout

        Do
            j = nb
            i = j

            colon = ""
            For l = 1 To nstrin
                If fnt(i) And vbit Then tex = "1" Else tex = "0"
                colon = colon & tex
                i = i + vbyt

            Next l
            colonout = ""
            For l = 1 To nstrin
                For nb1 = 1 To dj : tex = Mid(colon, l, 1) : colonout = colonout & tex : l = l + 1 : Next nb1 : l = l - 1
                tex = Mid(colon, l, 1)
                For nb1 = 1 To di : colonout = colonout & tex : Next nb1
            Next l

            nb1 = Len(colonout) : j = nb
            For l = 1 To nb1

                k = Val(Mid(colonout, l, 1))
                If k = 1 Then
                    fnt(j) = fnt(j) Or vbit
                Else
                    fnt(j) = fnt(j) And (255 - vbit)
                End If
                j = j + vbyt

            Next l


            ' Bit order mirrors resizeg: razv 3 steps vbit from 1 up to 128, and razv 2 from 128
            ' down to 1, then a pass with 0 that changes nothing; Continue Do repeats the same
            ' byte column.
            If (vbit = 128 And razv = 3) Or (vbit = 0 And razv = 2) Then
            Else
                If razv = 3 Then
                    vbit = vbit * 2
                Else
                    vbit = vbit \ 2
                End If
                Continue Do
            End If
            ' After the last bit, moves on to the next byte column; offs counts down the columns
            ' left.
            nb = nb + 1 : offs = offs - 1 : If offs = 0 Then Exit Do
            If razv = 3 Then vbit = 1 Else vbit = 128
        Loop


    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Sub bytev0(ByRef tex, ByVal nb)
        tex = ""
        ' Builds an eight-character string with bit 1 first and bit 128 last, because each later
        ' test is prepended; it reads fntin when razv is above 1, otherwise fnt.
        If razv > 1 Then m = fntin(nb) Else m = fnt(nb)
        If m And 128 Then tex = "1" + tex Else tex = "0" + tex
        If m And 64 Then tex = "1" + tex Else tex = "0" + tex
        If m And 32 Then tex = "1" + tex Else tex = "0" + tex
        If m And 16 Then tex = "1" + tex Else tex = "0" + tex
        If m And 8 Then tex = "1" + tex Else tex = "0" + tex
        If m And 4 Then tex = "1" + tex Else tex = "0" + tex
        If m And 2 Then tex = "1" + tex Else tex = "0" + tex
        If m And 1 Then tex = "1" + tex Else tex = "0" + tex
    End Sub
    Sub bytev1(ByRef tex, ByVal nb)
        tex = ""
        ' Same as bytev0 but in the opposite order: bit 128 first and bit 1 last.
        If razv > 1 Then m = fntin(nb) Else m = fnt(nb)
        If m And 1 Then tex = "1" + tex Else tex = "0" + tex
        If m And 2 Then tex = "1" + tex Else tex = "0" + tex
        If m And 4 Then tex = "1" + tex Else tex = "0" + tex
        If m And 8 Then tex = "1" + tex Else tex = "0" + tex
        If m And 16 Then tex = "1" + tex Else tex = "0" + tex
        If m And 32 Then tex = "1" + tex Else tex = "0" + tex
        If m And 64 Then tex = "1" + tex Else tex = "0" + tex
        If m And 128 Then tex = "1" + tex Else tex = "0" + tex
    End Sub

End Module
