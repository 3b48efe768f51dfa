''' <summary>
''' Loads font bytes from text data listings or Intel HEX files into fntin or fnt, and unpacks one
''' character's bytes into the pixel grids Mas or MasMaster. readfile fills the array chosen by frm
''' and reports the last index written through filelen. ZagMas later reads the same array starting
''' at simb * cb, so cb consecutive bytes make one character. ZagMas takes bits through bytebin or
''' bytebing2 according to the layout in newrazv and optionally inverts them. It then slides a
''' non-empty glyph until it touches the last row and the first column, while ZagMaster does only
''' the column-byte unpack from fntres into MasMaster.
''' </summary>
Module Module2

    ''' <summary>
    ''' Fills fntin when frm is "Авто..." and fnt otherwise, then leaves filelen as the last index
    ''' written. sintax is set to 1 only when a value can't be parsed, after f has been closed. f
    ''' must already be open for line input.
    ''' </summary>
    Sub readfile(ByRef sintax, ByRef fileload, ByRef i, ByRef f, ByRef pos, ByRef frm, ByRef filelen, ByVal deltastart)
        ' In the "Авто..." mode writing starts at index 0, otherwise at deltastart.
        If frm = "Авто..." Then i = 0 Else i = deltastart
        ' A name ending in hex, Hex or HEX is parsed as Intel HEX records; any other name takes
        ' the text listing path.
        tex = Right(fileload, 3)
        If tex = "hex" Or tex = "Hex" Or tex = "HEX" Then GoTo 1
        Do Until EOF(f)
            tex = LineInput(f)
            ' Empty lines and a line holding a single space are skipped.
            If tex = "" Or tex = " " Then GoTo 2
            tex2 = Left(tex, 2)
            If tex2 = "/*" Then
                tex2 = Right(tex, 2)
                If tex2 = "*/" Then GoTo 2
                Do
                    tex = LineInput(f)
                    tex2 = Right(tex, 2)
                Loop Until tex2 = "*/"
                GoTo 2
            End If

            tex2 = Left(tex, 1)
            ' Lines whose first character is ', ; or / are whole-line comments.
            If tex2 = "'" Or tex2 = ";" Or tex2 = "/" Then GoTo 2
            x = Len(tex)
            ' A leading Data or .db keyword is removed so only the comma-separated values remain;
            ' for example "Data $1F, 0Ah" leaves "$1F, 0Ah".
            If Left(tex, 4) = "Data" Then

                tex = Trim(Right(tex, x - 4))
            End If

            If Left(tex, 3) = ".db" Then

                tex = Trim(Right(tex, x - 3))
            End If
            x = Len(tex)

            ' x2 marks the start of the current value and x3 the scanning position, both 1-based.
            x2 = 1
            x3 = 1

            ' Scans to the next comma or past the line end; a comment character mid-line drops the
            ' rest of the line, and the value before it is read as the line's last one.
            Do
3:              tex3 = Mid(tex, x3, 1)
                If tex3 = "'" Or tex3 = ";" Or tex3 = "/" Then
                    If Trim(Mid(tex, x2, x3 - x2)) = "" Then GoTo 2
                    x = x3 - 1
                End If
                If tex3 = "," Or x3 > x Then
                    tex2 = Mid(tex, x2, x3 - x2)
                    tex2 = Trim(tex2)
                Else
                    x3 = x3 + 1
                    GoTo 3
                End If

                x1 = Len(tex2)
                ' $xx and #xx become &Hxx and skip the suffix checks below; for example $1F
                ' becomes &H1F.
                If (Left(tex2, 1) = "$" Or Left(tex2, 1) = "#") AndAlso x1 = 3 Then
                    tex3 = Right(tex2, x1 - 1)
                    tex2 = "&H" & tex3
                    GoTo h_b
                End If

                ' Every accepted form has two hex digits: &hxx is kept as is, 0xxx and xxh are
                ' rewritten, and a four-character value ending in h, such as 0A5h, uses its middle
                ' two characters. Anything else, including plain decimal numbers, stops the load
                ' through error2.
                If (Left(tex2, 2) = "&h" Or Left(tex2, 2) = "&H") AndAlso x1 = 4 Then

                ElseIf Left(tex2, 2) = "0x" And x1 = 4 Then
                    tex3 = Right(tex2, x1 - 2)
                    tex2 = "&H" & tex3

                ElseIf Right(tex2, 1) = "h" Or Right(tex2, 1) = "H" Then
                    If x1 = 3 Then
                        tex3 = Left(tex2, 2)
                        tex2 = "&H" & tex3
                    ElseIf x1 = 4 Then
                        tex3 = Mid(tex2, 2, 2)
                        tex2 = "&H" & tex3
                    Else
                        GoTo error2
                    End If
                Else
                    GoTo error2
                End If

h_b:
                If IsNumeric(tex2) Then
                    ' Val turns the &H text into the byte value; with pos False the value is
                    ' stored through Not.
                    If frm = "Авто..." Then fntin(i) = Val(tex2) Else fnt(i) = Val(tex2)
                    If frm = "Авто..." Then If pos = False Then fntin(i) = Not fntin(i)
                    If frm <> "Авто..." Then If pos = False Then fnt(i) = Not fnt(i)
                    i = i + 1
                End If

                ' Reading stops once the next index would pass 86016.
                If i > 86016 Then GoTo 5
                ' Move past the comma; the loop ends when the start lies beyond the line's last
                ' character.
                x2 = x3 + 1
                x3 = x3 + 1

            Loop Until x2 > x
2:      Loop
5:      filelen = i - 1
        FileClose(f)

        Exit Sub
1:
        'Обработка файлов в формате HEX 

        kserror = 0
        ' kserror gathers checksum failures across all records, so one message is shown after
        ' loading rather than one per record.
        Do Until EOF(f)
            tex = LineInput(f)
            ' The end-of-file record, in either case and with any spacing around it, ends the loop,
            ' as does the file's last line when that record is missing.
            If UCase(Trim(tex)) = ":00000001FF" Then Exit Do
            ' Only data records (type 00 in columns 8–9) load bytes. Their address field is not
            ' read, so bytes are stored in the order the records appear.
            If Mid(tex, 8, 2) = "00" Then   ' проверяем на наличие "00"
                ' ksline is the record's trailing checksum byte.
                ksline = Val("&H" & Right(tex, 2))
                xx = Len(tex)
                ' Dropping the colon and the final character leaves an odd length, so the pair
                ' loop stops before the checksum pair; for :0100000041BE it sums 01, 00, 00, 00
                ' and 41.
                tex1 = Mid(tex, 2, xx - 2)

                xx = Len(tex1)
                ks = 0
                x3 = 1
                Do
                    j = Val("&H" & Mid(tex1, x3, 2))
                    ' The running sum is kept modulo 256 by subtracting 256 on overflow.
                    If ks + j > 255 Then
                        ks = ks + j - 256
                    Else
                        ks = ks + j
                    End If
                    x3 = x3 + 2
                Loop While x3 < xx
                ' The sum is complemented and one is added, with 255 going straight to 0, before
                ' comparison with ksline. A mismatch only sets the flag, and the record is still
                ' loaded.
                ks = Not ks
                If ks = 255 Then
                    ks = 0
                Else
                    ks = ks + 1
                End If

                If ks <> ksline Then kserror = 1

                ' The byte count comes from columns 2–3, and data starts at column 10, after the
                ' colon, the count, four address digits and the type; :02000000A55A… yields A5
                ' then 5A.
                tex1 = "&H" & Mid(tex, 2, 2)
                x1 = Val(tex1)
                tex = Mid(tex, 10, x1 * 2)
                x3 = 1
                For j = 1 To x1
                    tex2 = "&h" & Mid(tex, x3, 2)
                    ' A pair that is not hex stops the load through error2.
                    If IsNumeric(tex2) Then
                        If frm = "Авто..." Then fntin(i) = Val(tex2) Else fnt(i) = Val(tex2)
                        If frm = "Авто..." Then If pos = False Then fntin(i) = Not fntin(i)
                        If frm <> "Авто..." Then If pos = False Then fnt(i) = Not fnt(i)
                        i = i + 1
                    Else
                        GoTo error2
                    End If
                    If i > 86016 Then GoTo 5
                    x3 = x3 + 2
                Next j
            End If
        Loop
        filelen = i - 1
        If kserror = 1 Then
            tex = "В загружаемом HEX-файле" & vbCr
            tex = tex & "ошибка контрольной суммы !"
            MsgBox(tex, MsgBoxStyle.Information, "Информация")
        End If
        Exit Sub
' Reached from either path on an unrecognised value. Bytes stored before it stay in the array,
' filelen keeps its incoming value, and sintax = 1 is the only sign of the failure.
error2:
        tex3 = "Нераспознанный синтаксис данных."
        tex3 = tex3 & "Загрузка файла прекращена."
        MsgBox(tex3)
        FileClose(f)
        sintax = 1
    End Sub
    ''' <summary>
    ''' Unpacks character simb, whose cb bytes start at simb * cb, into Mas with ncol columns and
    ''' nstr rows, then aligns the drawn pixels to the last row and first column.
    ''' </summary>
    Sub ZagMas(ByRef simb, ByRef cb, ByRef ncol, ByRef nstr, ByRef newrazv, ByRef pos, ByRef frm)
        sb = simb * cb
        Select Case newrazv
            ' Each byte is one 8-pixel column strip: byte nb goes to column nb Mod ncol in the
            ' band starting at row (nb \ ncol) * 8, with bit 0 in the band's first row. With ncol
            ' 8 and cb 16, bytes 0–7 fill rows 0–7 and bytes 8–15 fill rows 8–15.
            Case 0  'выводим сверху вниз
                For nb = 0 To cb - 1
                    bytebin(tex, nb, sb, frm)
                    x = nb Mod ncol
                    y = (nb \ ncol) * 8
                    For j = 0 To 7
                        Mas(x, y + j) = Val(Mid(tex, 8 - j, 1))
                        ' With pos False each pixel is flipped.
                        If pos = False Then
                            If Mas(x, y + j) = 1 Then
                                Mas(x, y + j) = 0
                            Else
                                Mas(x, y + j) = 1
                            End If
                        End If
                    Next j
                Next nb

            ' Same placement as case 0, but bit 7 lands in the band's first row.
            Case 1
                For nb = 0 To cb - 1
                    bytebin(tex, nb, sb, frm)
                    x = nb Mod ncol
                    y = (nb \ ncol) * 8
                    For j = 0 To 7
                        Mas(x, y + j) = Val(Mid(tex, j + 1, 1))
                        If pos = False Then
                            If Mas(x, y + j) = 1 Then
                                Mas(x, y + j) = 0
                            Else
                                Mas(x, y + j) = 1
                            End If
                        End If
                    Next j
                Next nb
            ' Row layout: each row takes ncol / 8 consecutive bytes, joined most significant bit
            ' first, so pixel x is character x + 1 of tex4. With ncol 16, row y uses bytes sb + 2y
            ' and sb + 2y + 1.
            Case 2
                k = ncol / 8 - 1
                For y = 0 To nstr - 1
                    tex4 = ""
                    For nb = 0 To k
                        bytebin(tex, nb, sb, frm)
                        tex4 = tex4 & tex
                    Next nb
                    For x = 0 To ncol - 1
                        Mas(x, y) = Val(Mid(tex4, x + 1, 1))
                        If pos = False Then
                            If Mas(x, y) = 1 Then
                                Mas(x, y) = 0
                            Else : Mas(x, y) = 1
                            End If
                        End If
                    Next x
                    sb = sb + k + 1
                Next y
            ' Same row layout, but bytebing2 lists each byte least significant bit first, so bit 0
            ' of each byte becomes its leftmost pixel.
            Case Else
                k = ncol / 8 - 1
                For y = 0 To nstr - 1
                    tex4 = ""
                    For nb = 0 To k
                        bytebing2(tex, nb, sb, frm)
                        tex4 = tex4 & tex
                    Next nb
                    For x = ncol - 1 To 0 Step -1
                        Mas(x, y) = Val(Mid(tex4, x + 1, 1))
                        If pos = False Then
                            If Mas(x, y) = 1 Then
                                Mas(x, y) = 0
                            Else : Mas(x, y) = 1
                            End If
                        End If
                    Next x
                    sb = sb + k + 1
                Next y
        End Select

        ' Both shift loops below end only when a pixel reaches the last row or the first column,
        ' so an empty grid has to return here.
        k = 0
        For x = 0 To ncol - 1
            For y = 0 To nstr - 1
                If Mas(x, y) = 1 Then k = 1
            Next y
        Next x
        If k = 0 Then Exit Sub

        ' Shifts every row one step toward row nstr - 1, clearing row 0, until the last row holds
        ' a pixel.
        Do
            y = nstr - 1
            For x = 0 To ncol - 1
                If Mas(x, y) = 1 Then Exit Do
            Next x
            For y = nstr - 1 To 0 Step -1
                For x = 0 To ncol - 1
                    If y = 0 Then
                        Mas(x, y) = 0
                    Else
                        Mas(x, y) = Mas(x, y - 1)
                    End If
                Next x
            Next y
        Loop

        ' Then shifts every column one step toward column 0, clearing the last column, until
        ' column 0 holds a pixel; the sub returns from inside this loop. A lone pixel at (3, 2) in
        ' an 8 by 16 grid ends at (0, 15).
        Do
            x = 0
            For y = 0 To nstr - 1
                If Mas(x, y) = 1 Then Exit Sub
            Next y
            k = ncol - 1
            For x = 0 To k
                For y = 0 To nstr - 1
                    If x = k Then
                        Mas(x, y) = 0
                    Else
                        Mas(x, y) = Mas(x + 1, y)
                    End If
                Next y
            Next x
        Loop

    End Sub

    ''' <summary>
    ''' Writes the 8-character binary text of fntin or fnt at nb + sb into tex, most significant bit
    ''' first, by testing and subtracting each power of two in turn; 6 gives 00000110.
    ''' </summary>
    Sub bytebin(ByRef tex, ByRef nb, ByRef sb, ByRef frm)

        tex = ""
        If frm = "Авто..." Then m = fntin(nb + sb) Else m = fnt(nb + sb)
        If m > 127 Then
            m = m - 128
            tex = tex & "1"
        Else : tex = tex & "0"
        End If
        If m > 63 Then
            m = m - 64
            tex = tex & "1"
        Else : tex = tex & "0"
        End If
        If m > 31 Then
            m = m - 32
            tex = tex & "1"
        Else : tex = tex & "0"
        End If
        If m > 15 Then
            m = m - 16
            tex = tex & "1"
        Else : tex = tex & "0"
        End If
        If m > 7 Then
            m = m - 8
            tex = tex & "1"
        Else : tex = tex & "0"
        End If
        If m > 3 Then
            m = m - 4
            tex = tex & "1"
        Else : tex = tex & "0"
        End If
        If m > 1 Then
            m = m - 2
            tex = tex & "1"
        Else : tex = tex & "0"
        End If
        If m = 1 Then
            tex = tex & "1"
        Else : tex = tex & "0"
        End If

    End Sub

    ''' <summary>
    ''' Same tests as bytebin, but each digit is prepended, so the text comes out least significant
    ''' bit first; 6 gives 01100000.
    ''' </summary>
    Sub bytebing2(ByRef tex, ByRef nb, ByRef sb, ByRef frm)

        tex = ""
        If frm = "Авто..." Then m = fntin(nb + sb) Else m = fnt(nb + sb)
        If m > 127 Then
            m = m - 128
            tex = "1" & tex
        Else : tex = "0" & tex
        End If
        If m > 63 Then
            m = m - 64
            tex = "1" & tex
        Else : tex = "0" & tex
        End If
        If m > 31 Then
            m = m - 32
            tex = "1" & tex
        Else : tex = "0" & tex
        End If
        If m > 15 Then
            m = m - 16
            tex = "1" & tex
        Else : tex = "0" & tex
        End If
        If m > 7 Then
            m = m - 8
            tex = "1" & tex
        Else : tex = "0" & tex
        End If
        If m > 3 Then
            m = m - 4
            tex = "1" & tex
        Else : tex = "0" & tex
        End If
        If m > 1 Then
            m = m - 2
            tex = "1" & tex
        Else : tex = "0" & tex
        End If
        If m = 1 Then
            tex = "1" & tex
        Else : tex = "0" & tex
        End If
    End Sub

    ''' <summary>
    ''' Unpacks character simb1 from fntres, cb bytes starting at simb1 * cb, into MasMaster with
    ''' the column-byte placement of ZagMas case 0. There is no inversion or alignment, so the glyph
    ''' keeps its stored position.
    ''' </summary>
    Sub ZagMaster(ByVal simb1, ByRef cb, ByRef ncol, ByRef nstr, ByRef newrazv, ByRef pos)
        sb1 = simb1 * cb

        For nb = 0 To cb - 1
            tex = ""
            m = fntres(nb + sb1)
            ' Builds the most-significant-first text of the byte in the same way as bytebin.
            If m > 127 Then
                m = m - 128
                tex = tex & "1"
            Else : tex = tex & "0"
            End If
            If m > 63 Then
                m = m - 64
                tex = tex & "1"
            Else : tex = tex & "0"
            End If
            If m > 31 Then
                m = m - 32
                tex = tex & "1"
            Else : tex = tex & "0"
            End If
            If m > 15 Then
                m = m - 16
                tex = tex & "1"
            Else : tex = tex & "0"
            End If
            If m > 7 Then
                m = m - 8
                tex = tex & "1"
            Else : tex = tex & "0"
            End If
            If m > 3 Then
                m = m - 4
                tex = tex & "1"
            Else : tex = tex & "0"
            End If
            If m > 1 Then
                m = m - 2
                tex = tex & "1"
            Else : tex = tex & "0"
            End If
            If m = 1 Then
                tex = tex & "1"
            Else : tex = tex & "0"
            End If
            x = nb Mod ncol
            y = (nb \ ncol) * 8
            For j = 0 To 7
                ' Bit 0 goes to the band's first row, as in ZagMas case 0.
                MasMaster(x, y + j) = Val(Mid(tex, 8 - j, 1))
            Next j
        Next nb


    End Sub

End Module
