''' <summary>
''' Runs font-file recognition through recognize, shows the detected parameters, and lets the user
''' decide whether and how to load. AutoLoad shares state with its caller and the rest of the
''' program through the ByRef file number f, the flag recog and the module-level loadtype. The early
''' exits close the file. When loading goes ahead, f is replaced by a fresh handle opened on fileN,
''' so later reading starts at the beginning. fontDefolt separately resets the 256 character text
''' boxes on Form1 to an inactive look.
''' </summary>
Module Module3
    Sub AutoLoad(ByRef sintax, ByRef fileload, ByRef recog, ByRef ncol, ByRef nstr, ByRef cb, ByRef newrazv, ByRef oldpos, ByRef pos, ByRef f, ByRef filelen, ByRef ver, ByRef ts, ByRef frm, ByRef cf, ByRef la, ByRef ru, ByRef rl, ByRef zn, ByRef tipzg)
        Form1.Cursor = Cursors.AppStarting
        ' Everything reported below is read after this call: recog, ts, ncol, nstr, newrazv, pos,
        ' tipzg and the group flags zn, cf, la, ru and rl.
        recognize(sintax, fileload, recog, ncol, nstr, cb, newrazv, pos, f, filelen, ver, ts, frm, cf, la, ru, rl, zn, razv, oldpos, oldncol, oldnstr, tipzg)
        If frm = "Модель" Then FileClose(f) : Exit Sub
        ' sintax = 1 skips the dialog, and loadtype 2 makes the code at el set tip to "end" and
        ' only restore the cursor.
        If sintax = 1 Then recog = False : FileClose(f) : loadtype = 2 : GoTo el
        x = 64 * cb
        ' ts 3 is treated as 1 when filelen exceeds 64 * cb; with cb = 8, anything over 512 counts
        ' as ts 1.
        If ts = 3 And filelen > x Then ts = 1
        If recog = False Then
            tex = "Параметры  шрифта из данного файла " & vbCr
            tex1 = "распознать не удалось. Попробуйте" & vbCr
            tex = tex & tex1 & "задать их в ручном режиме."
            MsgBox(tex, vbInformation, "Информация")
            Form1.Cursor = Cursors.Arrow
            FileClose(f)
            Exit Sub
        End If
        If recog = True Then
            tex = "Распознан шрифт:" & vbCr & vbCr
            tex5 = "- набор символов:     "
            ' The character-set line depends on ts and tipzg, and ts 2 also overwrites tipzg for
            ' the caller through ByRef.
            If tipzg = "Полный" And ts = 1 Then
                tex5 = tex5 & "ПОЛНЫЙ (256 симв.)"
            ElseIf tipzg = "Сокращенный" And ts = 1 Then
                tex5 = tex5 & "СОКРАЩЕННЫЙ (224 симв.)"
            ElseIf ts = 2 Then
                tex5 = tex5 & "КИРИЛЛИЦА" : tipzg = "Кириллица"
            End If
            tex = tex & tex5 & vbCr
            tex = tex & "- формат:     " & Str(ncol) & "  x " & Str(nstr) & vbCr
            If newrazv = 0 Then tex1 = "вертикальная 1"
            If newrazv = 1 Then tex1 = "вертикальная 2"
            If newrazv = 2 Then tex1 = "горизонтальная 1"
            If newrazv = 3 Then tex1 = "горизонтальная 2"
            tex = tex & "- развертка:  " & tex1 & vbCr

            If pos = True Then tex1 = "позитив" Else tex1 = "негатив"
            tex = tex & "- тип:             " & tex1 & vbCr
            tex = tex & "- набор символов:  " & vbCr
            ' Each group flag maps 2 to yes, 1 to "???" and any other value to no.
            tex1 = "нет" : If zn = 2 Then tex1 = "да"
            If zn = 1 Then tex1 = "???"
            tex = tex & "      знаки         - " & tex1 & vbCr
            tex1 = "нет" : If cf = 2 Then tex1 = "да"
            If cf = 1 Then tex1 = "???"
            tex = tex & "      цифры       - " & tex1 & vbCr
            tex1 = "нет" : If la = 2 Then tex1 = "да"
            If la = 1 Then tex1 = "???"
            tex = tex & "      латиница   - " & tex1 & vbCr
            ' The Cyrillic line combines ru and rl, and the check for 1 runs second, so ru = 2
            ' with rl = 1 still shows "???".
            tex1 = "нет" : If ru = 2 Or rl = 2 Then tex1 = "да"
            If ru = 1 Or rl = 1 Then tex1 = "???"
            tex = tex & "      кириллица - " & tex1 & vbCr
            loadtype = 7 : xx = 0
            If ts <> 2 Then
                tex2 = "Загрузить с этими параметрами?" & vbCr & vbCr
                tex = tex & tex2
                ' No aborts and closes the file, Yes keeps loadtype 7, and Cancel gives loadtype 2.
                xx = MsgBox(tex, vbYesNoCancel, "Результат распознавания")
                If xx = vbNo Then
                    recog = False
                    FileClose(f)
                    Form1.Cursor = Cursors.Arrow : Exit Sub
                End If
                If xx = vbYes Then loadtype = 7 Else loadtype = 2
            Else              '          ts=2
                tex2 = "Неполный кириллический знакогенератор." & vbCr
                tex3 = "Допустимо наложение на текущий образ." & vbCr
                tex3 = tex3 & "Наложить?" & vbCr
                tex4 = "Наложение на текущий образ недопустимо" & vbCr
                tex4 = tex4 & "ввиду несовпадения параметров данного" & vbCr
                tex4 = tex4 & "файла и знакогенератора, загруженного " & vbCr
                tex4 = tex4 & "в образ ранее. Загрузка приведет к " & vbCr
                tex4 = tex4 & "удалению исходного образа. Загрузить?" & vbCr
                loadtype = 7 : xx = 0
                If ts = 2 Then
                    ' Overlay is offered only when scan, polarity and size match the image already
                    ' loaded, or when GenNull is set; otherwise loading replaces that image.
                    If (razv = newrazv And oldpos = pos And oldncol = ncol And oldnstr = nstr) Or GenNull Then
                        tex = tex & tex2 & tex3
                        ' The dialog result becomes loadtype itself: Cancel returns 2, which el
                        ' treats as abort, while Yes (6) and No (7) both go on to the load steps.
                        loadtype = MsgBox(tex, vbYesNoCancel, "Результат распознавания")
                    Else
                        tex = tex & tex2 & tex4
                        ' Only Yes and No are offered here; No maps to loadtype 2.
                        xx = MsgBox(tex, vbYesNo, "Результат распознавания")
                        If xx = vbYes Then loadtype = 7 Else loadtype = 2
                    End If
                End If
            End If
        End If
el:
        ' loadtype 2 bypasses the panel setup and the reopen, leaving only the cursor reset.
        If loadtype = 2 Then tip = "end" : GoTo el2
        If newrazv < 2 Then razvert = "вертикально" Else razvert = "горизонтально"
        Form1.Panel1.Visible = True : Form1.Panel3.Visible = True : Form1.Panel4.Visible = True

        ' nb receives the Boolean result of sb = 0, here True, and the symbol counters restart at
        ' zero before reading.
        sb = 0 : nb = (sb = 0) : oldsimb = 0 : simb = 0
        f = FreeFile()
        ' The new handle is passed back through ByRef f, so the caller reads fileN from its start.
        FileOpen(f, fileN, OpenMode.Input)
el2:
        Form1.Cursor = Cursors.Arrow

    End Sub
    ''' <summary>
    ''' Restyles all 256 text1 boxes as read-only gray on white with an arrow cursor, but clears
    ''' text only for indexes 0–31 and 127–191, so the other boxes keep their characters.
    ''' </summary>
    Sub fontDefolt()
        For i = 0 To 255
            With Form1.text1(i)
                If i < 32 Then .Text = ""
                If i > 126 And i < 192 Then .Text = ""
                .ForeColor = Color.Gray
                .BackColor = Color.White
                .Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
                .ReadOnly = True
                .Cursor = Cursors.Arrow
            End With
        Next i
    End Sub
End Module
