' Handles the toolbar actions of a bitmap-font editor. These actions re-encode all 256 glyphs in
' fnt into another scan layout, mirror a glyph, move a glyph up one pixel row, clear one glyph or
' the whole set, and pick a drawing tool. Layouts 0 and 1 pack 8 stacked rows of one column per
' byte, and layouts 2 and 3 pack 8 adjacent columns of one row per byte. The tool buttons share
' the resimb code (0 means none) and the pending-point state clik, indn and oldcenter. Glyph edits
' finish by setting nosave and nosavesimb and redrawing with showsimb.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button

    ''' <summary>
    ''' Re-encodes every glyph from layout razv into the layout newrazv picked in Form3. memsimb
    ''' keeps the selected glyph because the loop reuses simb as its counter from 0 to 255. When the
    ''' layout is unchanged the handler returns before touching any data.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If tipZG = "Модель" Then
            tex$ = "Попытка изменения вида развертки шрифта" & Chr(13)
            tex$ = tex$ & "образа файла моделей. Операция отменена."
            MsgBox(tex$, vbExclamation, "Запрещено!")
            Exit Sub
        End If
        memsimb = simb
        Form3.ShowDialog(Me)
        If newrazv = razv Then Exit Sub
        massimb_off(resimb, clik, oldcenter)
        simb = 0
        Do
            sb = simb * cb
            nb = sb
            ' showsimb runs with the old razv before the glyph's bytes are zeroed. The code below
            ' rebuilds fnt only from clr, so it uses whatever pixel state this call leaves for the
            ' glyph.
            showsimb(sb, cb, simb, ncol, nstr, razv)
            x = sb + cb - 1
            ' The glyph's bytes must be zeroed because bits are added with +2^n rather than set
            ' with Or, so leftover values would corrupt the result.
            For i = sb To x
                fnt(i) = 0
            Next i
            x1 = ncol - 1
            j = 0
            y1 = nstr
            i = 0
            ' Each pass covers one pixel row: i advances by ncol and y1 counts down the nstr rows.
            ' As a result, index runs through 0 to ncol*nstr-1 in row order.
            Do
                j = i + x1
                For index = i To j

                    ' In vertical layouts each band of 8 rows takes ncol bytes, one per column.
                    ' For example, with ncol=8 and index=21: k=0, l=21, y=2 and offs=5, so byte
                    ' sb+5 gets bit 2, or bit 5 when newrazv=1 puts the top row in bit 7.
                    If newrazv < 2 Then
                        k = (index) \ (ncol * 8)
                        l = index - k * ncol * 8
                        y = (l) \ ncol
                        offs = (l) Mod ncol
                        nb1 = k * ncol + offs
                        nb = sb + nb1
                        If newrazv = 1 Then y = 7 - y
                        If clr(index) Then
                            fnt(nb) = fnt(nb) + 2 ^ y
                        End If
                    Else
                        ' In horizontal layouts each row takes ncol/8 bytes. Here index Mod 8
                        ' gives the column's place in its byte only when ncol is a multiple of 8.
                        ' For example, with ncol=16 and index=37: row 2, column 5, k=0 and offs=4,
                        ' giving bit 5 for layout 3 or bit 2 for layout 2.
                        l = (index) \ ncol
                        x = (index) Mod ncol
                        k = x \ 8
                        x = (index) Mod 8
                        If newrazv = 2 Then x = 7 - x
                        offs = (ncol / 8) * l + k
                        nb = sb + offs

                        If clr(index) Then
                            fnt(nb) = fnt(nb) + 2 ^ x
                        End If
                    End If

                Next index
                i = i + ncol
                y1 = y1 - 1
            Loop While y1 > 0
            simb = simb + 1
        Loop Until simb > 255
        ' Reselects the glyph that was being edited and commits the new layout. sb is recomputed
        ' so that history and display refer to that glyph and not to the loop's last one.
        simb = memsimb
        razv = newrazv
        sb = simb * cb
        nb = sb


        newhist(cb, sb, hp)
        showsimb(sb, cb, simb, ncol, nstr, razv)
        If razv = 0 Then tex$ = "вертикальная 1  "
        If razv = 1 Then tex$ = "вертикальная 2 "
        If razv = 2 Then tex$ = "горизонтальная 1"
        If razv = 3 Then tex$ = "горизонтальная 2"
        Label3.Text = "Шрифт " & ncol & " x " & nstr & ", " & tex$

        tex$ = "Для текущего шрифта установлен " & Chr(13)
        tex$ = tex$ & "вид  развертки: " & razvert
        MsgBox(tex$, vbInformation, "Информация")
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        ' sb is not recomputed here, so showsimb depends on sb already matching simb. The bold
        ' label and both nosave flags follow the same pattern as the end of Button8.
        mirror(simb, ncol, nstr, cb)
        text1(simb).Font = New System.Drawing.Font("Arial", 12, FontStyle.Bold)
        nosave = 1
        nosavesimb = 1
        showsimb(sb, cb, simb, ncol, nstr, razv)

    End Sub

    ''' <summary>
    ''' Tool selector with code 1; Button12 through Button18 use the same scheme. Clicking the
    ''' active tool again turns it off. Otherwise, any pending mark from the previous tool is
    ''' undone, resimb is set, and every button image is reset so that only this one shows its
    ''' variant ending in r.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If resimb = 1 Then
            resimb = 0
            Button11.Image = My.Resources.bigx
            Exit Sub
        End If
        ' Leaving tool 8 cancels its pending point and restores the centre cell's colour from
        ' oldcenter.
        If resimb = 8 Then
            clik = 0
            picture1(indn).BackColor = Color.FromArgb(oldcenter)
        End If
        ' Leaving tool 5 or 7 after its first point was placed clears that pixel at indn. The cell
        ' colour goes back to yellow if it was red and to white otherwise; clik is left unchanged.
        If (resimb = 7 Or resimb = 5) And clik = 1 Then
            clr(indn) = False
            If picture1(indn).BackColor = Color.Red Then
                picture1(indn).BackColor = Color.Yellow
            Else
                picture1(indn).BackColor = Color.White
            End If

        End If
        resimb = 1
        Button11.Image = My.Resources.bigx_r
        Button12.Image = My.Resources.littx
        Button13.Image = My.Resources.bigy
        Button14.Image = My.Resources.litty
        Button15.Image = My.Resources.line
        Button16.Image = My.Resources.line2
        Button17.Image = My.Resources.circ
        Button18.Image = My.Resources.fill
    End Sub

    ''' <summary>
    ''' Tool codes do not follow button order: Button16 uses 7, Button17 uses 8 and Button18 uses 6.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        If resimb = 2 Then
            resimb = 0
            Button12.Image = My.Resources.littx
            Exit Sub
        End If
        If resimb = 8 Then
            clik = 0
            picture1(indn).BackColor = Color.FromArgb(oldcenter)
        End If
        If (resimb = 7 Or resimb = 5) And clik = 1 Then
            clr(indn) = False
            If picture1(indn).BackColor = Color.Red Then
                picture1(indn).BackColor = Color.Yellow
            Else
                picture1(indn).BackColor = Color.White
            End If
        End If
        resimb = 2
        Button11.Image = My.Resources.bigx
        Button12.Image = My.Resources.littxr
        Button13.Image = My.Resources.bigy
        Button14.Image = My.Resources.litty
        Button15.Image = My.Resources.line
        Button16.Image = My.Resources.line2
        Button17.Image = My.Resources.circ
        Button18.Image = My.Resources.fill
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If resimb = 3 Then
            resimb = 0
            Button13.Image = My.Resources.bigy
            Exit Sub
        End If
        If resimb = 8 Then
            clik = 0
            picture1(indn).BackColor = Color.FromArgb(oldcenter)
        End If
        If (resimb = 7 Or resimb = 5) And clik = 1 Then
            clr(indn) = False
            If picture1(indn).BackColor = Color.Red Then
                picture1(indn).BackColor = Color.Yellow
            Else
                picture1(indn).BackColor = Color.White
            End If

        End If
        resimb = 3
        Button11.Image = My.Resources.bigx
        Button12.Image = My.Resources.littx
        Button13.Image = My.Resources.bigyr
        Button14.Image = My.Resources.litty
        Button15.Image = My.Resources.line
        Button16.Image = My.Resources.line2
        Button17.Image = My.Resources.circ
        Button18.Image = My.Resources.fill
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        If resimb = 4 Then
            resimb = 0
            Button14.Image = My.Resources.litty
            Exit Sub
        End If
        If resimb = 8 Then
            clik = 0
            picture1(indn).BackColor = Color.FromArgb(oldcenter)
        End If
        If (resimb = 7 Or resimb = 5) And clik = 1 Then
            clr(indn) = False
            If picture1(indn).BackColor = Color.Red Then
                picture1(indn).BackColor = Color.Yellow
            Else
                picture1(indn).BackColor = Color.White
            End If
        End If
        resimb = 4
        Button11.Image = My.Resources.bigx
        Button12.Image = My.Resources.littx
        Button13.Image = My.Resources.bigy
        Button14.Image = My.Resources.littyr
        Button15.Image = My.Resources.line
        Button16.Image = My.Resources.line2
        Button17.Image = My.Resources.circ
        Button18.Image = My.Resources.fill
    End Sub

    ''' <summary>
    ''' Only code 7 is checked here, because code 5 has already returned through the toggle-off
    ''' branch above.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click

        If resimb = 5 Then
            resimb = 0
            Button15.Image = My.Resources.line
            Exit Sub
        End If
        If resimb = 8 Then
            clik = 0
            picture1(indn).BackColor = Color.FromArgb(oldcenter)
        End If
        If (resimb = 7) And clik = 1 Then
            clr(indn) = False
            If picture1(indn).BackColor = Color.Red Then
                picture1(indn).BackColor = Color.Yellow
            Else
                picture1(indn).BackColor = Color.White
            End If
        End If
        resimb = 5
        Button11.Image = My.Resources.bigx
        Button12.Image = My.Resources.littx
        Button13.Image = My.Resources.bigy
        Button14.Image = My.Resources.litty
        Button15.Image = My.Resources.liner
        Button16.Image = My.Resources.line2
        Button17.Image = My.Resources.circ
        Button18.Image = My.Resources.fill
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        If resimb = 7 Then
            resimb = 0
            Button16.Image = My.Resources.line2
            Exit Sub
        End If
        If resimb = 8 Then
            clik = 0
            picture1(indn).BackColor = Color.FromArgb(oldcenter)
        End If
        ' Only code 5 is checked here, because code 7 has already returned above.
        If (resimb = 5) And clik = 1 Then
            clr(indn) = False
            If picture1(indn).BackColor = Color.Red Then
                picture1(indn).BackColor = Color.Yellow
            Else
                picture1(indn).BackColor = Color.White
            End If
        End If
        resimb = 7
        Button11.Image = My.Resources.bigx
        Button12.Image = My.Resources.littx
        Button13.Image = My.Resources.bigy
        Button14.Image = My.Resources.litty
        Button15.Image = My.Resources.line
        Button16.Image = My.Resources.line2r
        Button17.Image = My.Resources.circ
        Button18.Image = My.Resources.fill
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click

        ' Turning tool 8 off also hides Label6. This branch does the same cleanup that the other
        ' buttons do when leaving code 8, so no separate check for 8 is needed below.
        If resimb = 8 Then
            resimb = 0
            Label6.Visible = False
            clik = 0
            picture1(indn).BackColor = Color.FromArgb(oldcenter)
            Button17.Image = My.Resources.circ
            Exit Sub
        End If
        If (resimb = 7 Or resimb = 5) And clik = 1 Then
            clr(indn) = False
            If picture1(indn).BackColor = Color.Red Then
                picture1(indn).BackColor = Color.Yellow
            Else
                picture1(indn).BackColor = Color.White
            End If
        End If
        resimb = 8
        Button11.Image = My.Resources.bigx
        Button12.Image = My.Resources.littx
        Button13.Image = My.Resources.bigy
        Button14.Image = My.Resources.litty
        Button15.Image = My.Resources.line
        Button16.Image = My.Resources.line2
        Button17.Image = My.Resources.circr
        Button18.Image = My.Resources.fill
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        If resimb = 6 Then
            resimb = 0
            Button18.Image = My.Resources.fill
            Exit Sub
        End If
        If resimb = 8 Then
            clik = 0
            picture1(indn).BackColor = Color.FromArgb(oldcenter)
        End If
        If (resimb = 7 Or resimb = 5) And clik = 1 Then
            clr(indn) = False
            If picture1(indn).BackColor = Color.Red Then
                picture1(indn).BackColor = Color.Yellow
            Else
                picture1(indn).BackColor = Color.White
            End If
        End If
        resimb = 6
        Button11.Image = My.Resources.bigx
        Button12.Image = My.Resources.littx
        Button13.Image = My.Resources.bigy
        Button14.Image = My.Resources.litty
        Button15.Image = My.Resources.line
        Button16.Image = My.Resources.line2
        Button17.Image = My.Resources.circ
        Button18.Image = My.Resources.fillr
    End Sub

    ''' <summary>
    ''' Erases the selected glyph after a Yes/No confirmation. The label turns light gray and
    ''' fntsimb(simb) is set to False, and the editing grid is cleared through clearzm.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        b = MsgBox("Информация о символе будет удалена. Продолжить?", _
        MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Внимание!")
        If b = vbNo Then Exit Sub
        massimb_off(resimb, clik, oldcenter)
        text1(simb).ForeColor = Color.LightGray
        ' Label text is blanked only for codes below 32 and from 127 to 191. Other glyphs keep
        ' their text, shown in gray.
        If (simb > 126 And simb < 192) Then text1(simb).Text = ""
        If simb < 32 Then text1(simb).Text = ""
        fntsimb(simb) = False
        clearzm(sb, cb, ncol, nstr)
        ' savehist is called only after clearzm has cleared the glyph.
        savehist(cb, sb, hp)

        nosave = 1
        nosavesimb = 1
    End Sub

    ''' <summary>
    ''' Wipes the entire character set after a confirmation, except for a model image, which is
    ''' refused. The selection then resets to glyph 0.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If tipZG = "Модель" Then
            tex$ = "Попытка удаления образа файла" & Chr(13)
            tex$ = tex$ & "моделей. Операция отменена."
            MsgBox(tex$, vbExclamation, "Запрещено!")
            Exit Sub
        End If
        b = MsgBox("Данные знакогенератора будут удалены. Продолжить?", _
        MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Внимание!")
        If b = vbNo Then Exit Sub
        ' The previous selection's highlight must be cleared before oldsimb is reset; otherwise
        ' that label would stay white-on-red.
        text1(oldsimb).BackColor = Color.White
        cleargen()
        clearpict(sb, cb, ncol, nstr)
        simb = 0 : sb = 0
        oldsimb = 0
        text1(simb).BackColor = Color.Red
        ' Unlike single-glyph edits, a full clear sets nosave to 0.
        nosave = 0
    End Sub

    ''' <summary>
    ''' Moves the selected glyph up by one pixel row, with the bottom row becoming empty. If the top
    ''' row already has a set pixel, the handler returns without changing anything. For razv 0 the
    ''' Select falls through to the code after End Select, razv 1 jumps to vert1, and layouts 2 and
    ''' 3 are handled inside Case Else.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        massimb_off(resimb, clik, oldcenter)
        Select Case razv
            Case 0

            Case 1
                GoTo vert1
            Case Else

                k = ncol / 8
                nb = simb * cb
                nb2 = nb + cb - 1
                nb1 = nb2 - k + 1

                ' Any nonzero byte in the first row means a top-row pixel would be lost, so the
                ' shift is refused.
                For i = nb To nb + k - 1
                    If fnt(i) > 0 Then

                        Exit Sub

                    End If
                Next
                ' One outer pass per byte position in a row: walking down the rows, each byte
                ' takes the value of the byte k positions below it, and the last row gets 0.
                Do
                    l = nstr - 1
                    i = nb
                    k = ncol / 8
                    Do
                        j = i + k
                        If l > 0 Then
                            fnt(i) = fnt(j)
                        Else
                            fnt(i) = 0
                        End If
                        i = j
                        l = l - 1
                    Loop Until l < 0
                    ' The inner loop leaves i at nb+nstr*k. This equals nb2+k only when nb is the
                    ' last byte of the first row, provided cb equals nstr*k. For example, with
                    ' ncol=16 and nstr=16: k=2 and cb=32; the first pass ends at start+32, the
                    ' second at start+33, which is nb2+k, so the loop stops.
                    If i = nb2 + k Then
                        GoTo metka1
                    Else
                        nb = nb + 1
                    End If
                Loop
        End Select
        ' For razv 0, bit 0 is a band's top row. nb2 is the last column byte of the top band, and
        ' nb is the first column byte of the bottom band.
        nb1 = simb * cb
        nb2 = nb1 + ncol - 1
        nb = nb1 + ncol * (nstr / 8 - 1)
        For i = nb1 To nb2
            k = fnt(i) And 1
            If k = 1 Then
                Exit Sub
            End If
        Next
        ' Columns are processed from last to first, and within a column bands go from top to
        ' bottom. Halving a byte moves its rows up one bit. Bit 0 of the band below (its top row)
        ' is read before that byte is shifted and becomes bit 7, this band's bottom row. The last
        ' band receives nothing, so the glyph's bottom row ends up empty.
        Do
            i = nb2
            l = nstr / 8 - 1
            Do
                j = i + ncol
                fnt(i) = fnt(i) \ 2
                If l <= 0 Then Exit Do
                k = fnt(j) And 1
                If k = 1 Then fnt(i) = fnt(i) + 128
                i = j
                l = l - 1
            Loop
            ' The inner loop leaves i at this column's byte in the bottom band, which equals nb
            ' only for column 0. For example, with ncol=8 and nstr=16, nb is start+8, reached
            ' after column 7 down to column 0.
            If i = nb Then
                Exit Do
            Else
                nb2 = nb2 - 1
            End If
        Loop
        GoTo metka1
vert1:
        ' Same procedure for razv 1, where bit 7 is a band's top row, so rows move up by doubling.
        nb1 = simb * cb
        nb2 = nb1 + ncol - 1
        nb = nb1 + ncol * (nstr / 8 - 1)
        For i = nb1 To nb2
            If fnt(i) > 127 Then
                Exit Sub
            End If
        Next
        Do
            i = nb2
            l = nstr / 8 - 1
            Do
                j = i + ncol
                ' Clearing bit 7 before doubling keeps the byte below 256. In lower bands, that
                ' bit has already been carried into bit 0 of the band above.
                If fnt(i) > 127 Then fnt(i) = fnt(i) - 128
                fnt(i) = fnt(i) * 2
                If l <= 0 Then Exit Do
                If fnt(j) > 127 Then fnt(i) = fnt(i) + 1
                i = j
                l = l - 1
            Loop
            If i = nb Then
                Exit Do
            Else
                nb2 = nb2 - 1
            End If
        Loop
metka1:
        ' Common ending for every layout once the shift is done; the early returns above skip it.
        text1(simb).Font = New System.Drawing.Font("Arial", 12, FontStyle.Bold)
        nosave = 1
        nosavesimb = 1
        showsimb(sb, cb, simb, ncol, nstr, razv)
        ' With tool 8 active, the cyan marker at indn moves up one row with the image. The old
        ' cell gets its saved colour back, and the new cell's colour is stored in oldcolor before
        ' it is painted cyan. Only white, yellow, red, blue and beige are recorded, and yn is
        ' decremented to match.
        If resimb = 8 Then
            picture1(indn).BackColor = Color.FromArgb(oldcolor(indn))
            indn = indn - ncol
            If picture1(indn).BackColor = Color.White Then oldcolor(indn) = Col_white
            If picture1(indn).BackColor = Color.Yellow Then oldcolor(indn) = Col_yellow
            If picture1(indn).BackColor = Color.Red Then oldcolor(indn) = Col_red
            If picture1(indn).BackColor = Color.Blue Then oldcolor(indn) = Col_blue
            If picture1(indn).BackColor = Color.Beige Then oldcolor(indn) = Col_beige
            picture1(indn).BackColor = Color.Cyan
            yn = yn - 1
        End If

    End Sub

End Class
