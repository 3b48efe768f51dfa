' Shifts the bitmap of the current symbol simb by one pixel down, left or right inside the shared
' byte array fnt, then marks the symbol as edited and redraws it with showsimb. Each handler picks
' its byte layout from razv: 0 and 1 store 8 rows of one column per byte (bit 0 at the top for 0,
' bit 7 at the top for 1), 2 stores 8 columns of a row per byte with bit 7 leftmost, and other
' values do the same with bit 0 leftmost. A move is refused, leaving fnt untouched, when it would
' push set pixels past the edge. When resimb is 8 the cyan cursor cell in picture1 moves along
' with the glyph.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' massimb_off runs before any check, so it runs even when the move is then refused.
        Call massimb_off(resimb, clik, oldcenter)
        Select Case razv
            Case 0
                ' For razv 0 the glyph has nstr/8 byte rows of ncol bytes each, one byte per
                ' column; nb1 is the first byte of the bottom byte row and nb2 is the glyph's last
                ' byte.
                nb = simb * cb
                k = nstr / 8 - 1
                nb1 = nb + ncol * k
                nb2 = nb + cb - 1
                ' Bit 7 is the bottom pixel of a byte, so a set bit 7 in the bottom byte row would
                ' be lost; Exit Sub then leaves fnt, the flags and the display unchanged.
                For i = nb1 To nb2
                    If fnt(i) > 127 Then Exit Sub
                Next
                ' Columns go right to left. Within each column the code works upward from the
                ' bottom byte, shifting left one bit and carrying bit 7 of the byte above (j = i -
                ' ncol) into bit 0, so the top byte receives a 0 as its top pixel.
                Do
                    i = nb2
                    l = nstr / 8 - 1
                    Do
                        j = i - ncol
                        ' Clearing bit 7 before doubling keeps the result within 0..255.
                        If fnt(i) > 127 Then fnt(i) = fnt(i) - 128
                        fnt(i) = 2 * fnt(i)
                        If l > 0 Then
                            If fnt(j) > 127 Then fnt(i) = fnt(i) + 1
                        End If
                        If l <= 0 Then Exit Do
                        l = l - 1
                        i = j
                    Loop
                    ' After the inner loop, i is the top byte of the column just done, so reaching
                    ' nb means column 0 is finished. Example: with ncol = 8 and cb = 16, nb2
                    ' starts at nb+15 and the inner loop touches nb+15 then nb+7.
                    If i = nb Then Exit Do
                    nb2 = nb2 - 1
                Loop
            ' razv 1 puts bit 7 at the top, so the bottom pixel is bit 0. The check looks for bit
            ' 0 in the bottom byte row, and the shift goes right, carrying bit 0 of the byte above
            ' into bit 7.
            Case 1
                nb1 = simb * cb
                nb = nb1 + ncol * (nstr / 8 - 1)
                nb2 = nb + ncol - 1
                For i = nb To nb + ncol - 1
                    k = fnt(i) And 1
                    If k = 1 Then Exit Sub
                Next
                Do
                    i = nb2
                    l = nstr / 8 - 1
                    Do
                        j = i - ncol
                        fnt(i) = fnt(i) \ 2
                        If l <= 0 Then Exit Do
                        k = fnt(j) And 1
                        If k = 1 Then fnt(i) = fnt(i) + 128
                        i = j
                        l = l - 1
                    Loop
                    If i = nb1 Then Exit Do
                    nb2 = nb2 - 1
                Loop
            Case Else
                ' Here each pixel row is ncol/8 bytes: nb1..nb2 is the top row and nb is the first
                ' byte of the bottom row, which must be entirely zero.
                k = ncol / 8
                nb1 = simb * cb
                nb2 = nb1 + k - 1
                nb = (simb + 1) * cb - k
                For i = nb To nb + k - 1
                    If fnt(i) > 0 Then Exit Sub
                Next
                ' Each byte column copies every row from the row above, working from the bottom
                ' up, and writes 0 into the top row. nb advances one byte per pass until the top
                ' byte reached equals nb2.
                Do
                    l = nstr - 1
                    i = nb
                    k = ncol / 8
                    Do
                        j = i - k
                        If l > 0 Then
                            fnt(i) = fnt(j)
                        Else
                            fnt(i) = 0
                        End If
                        l = l - 1
                        If l < 0 Then Exit Do
                        i = j
                    Loop
                    If i = nb2 Then Exit Do
                    nb = nb + 1
                Loop
        End Select
        ' The bold font on text1(simb) and the two nosave flags mark the symbol as changed;
        ' showsimb then redraws it from fnt.
        text1(simb).Font = New System.Drawing.Font("Arial", 12, System.Drawing.FontStyle.Bold)
        nosave = 1
        nosavesimb = 1
        Call showsimb(sb, cb, simb, ncol, nstr, razv)

        ' In mode 8 the cyan cursor cell follows the shift. The old cell gets back its remembered
        ' color and indn moves one row of ncol cells down. If the new cell shows one of the five
        ' known colors, that color is remembered in oldcolor; otherwise its previous oldcolor
        ' entry is kept. The new cell is then painted cyan.
        If resimb = 8 Then
            picture1(indn).BackColor = System.Drawing.Color.FromArgb(oldcolor(indn))
            indn = indn + ncol
            If picture1(indn).BackColor = System.Drawing.Color.White Then oldcolor(indn) = Col_white
            If picture1(indn).BackColor = System.Drawing.Color.Yellow Then oldcolor(indn) = Col_yellow
            If picture1(indn).BackColor = System.Drawing.Color.Red Then oldcolor(indn) = Col_red
            If picture1(indn).BackColor = System.Drawing.Color.Blue Then oldcolor(indn) = Col_blue
            If picture1(indn).BackColor = System.Drawing.Color.Beige Then oldcolor(indn) = Col_beige
            picture1(indn).BackColor = System.Drawing.Color.Cyan
            yn = yn + 1
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Call massimb_off(resimb, clik, oldcenter)
        Select Case razv
            ' In the column layouts one byte is one column. A left move therefore copies each byte
            ' from its right neighbour, and column 0 (nb1 stepping by ncol through every byte row)
            ' must be empty.
            Case 0, 1
                nb1 = simb * cb
                nb = nb1 + ncol - 1
                nb2 = nb1 + ncol * (nstr / 8 - 1)
                For i = nb1 To nb2 Step ncol
                    If fnt(i) > 0 Then Exit Sub
                Next
                ' Byte rows go bottom to top. The inner loop makes ncol-1 copies, then the row's
                ' last column is set to 0. The loop stops when i, the last byte of the row, equals
                ' nb, the last byte of the top row.
                Do
                    i = nb2
                    l = ncol - 1
                    Do
                        j = i + 1
                        fnt(i) = fnt(j)
                        i = j
                        l = l - 1
                    Loop While l > 0
                    fnt(j) = 0
                    If i = nb Then Exit Do
                    nb2 = nb2 - ncol
                Loop
            ' razv 2 keeps bit 7 as the leftmost pixel, so bit 7 of each row's first byte must be
            ' clear. Each row then shifts left, carrying bit 7 of the next byte into bit 0. nb2
            ' starts at the first byte of the bottom row, since cb - ncol/8 is that row's offset.
            Case 2
                k = ncol / 8 - 1
                nb1 = simb * cb
                nb = nb1 + k
                nb2 = nb1 + cb - k - 1
                For i = nb1 To nb2 Step ncol / 8
                    If fnt(i) > 127 Then Exit Sub
                Next
                Do
                    i = nb2
                    l = ncol / 8 - 1
                    Do
                        j = i + 1
                        If fnt(i) > 127 Then fnt(i) = fnt(i) - 128
                        fnt(i) = 2 * fnt(i)
                        If l > 0 Then
                            If fnt(j) > 127 Then fnt(i) = fnt(i) + 1
                        End If
                        If l <= 0 Then Exit Do
                        l = l - 1
                        i = j
                    Loop
                    If i = nb Then Exit Do
                    nb2 = nb2 - ncol / 8
                Loop
            ' Here bit 0 is the leftmost pixel, so both the check and the shift are mirrored: bit
            ' 0 of each row's first byte must be clear, each byte is halved and takes bit 0 of the
            ' next byte into bit 7. Rows go top to bottom via nb1 until it reaches nb.
            Case Else
                nb1 = simb * cb
                nb2 = nb1 + ncol / 8 - 1
                nb = nb1 + ncol / 8 * (nstr - 1)
                For i = nb1 To nb Step ncol / 8
                    k = fnt(i) And 1
                    If k = 1 Then Exit Sub
                Next
                Do
                    i = nb1
                    l = ncol / 8 - 1
                    Do
                        j = i + 1
                        fnt(i) = fnt(i) \ 2
                        If l <= 0 Then Exit Do
                        k = fnt(j) And 1
                        If k = 1 Then fnt(i) = fnt(i) + 128
                        i = j
                        l = l - 1
                    Loop
                    If nb1 = nb Then Exit Do
                    nb1 = nb1 + ncol / 8
                Loop
        End Select
        text1(simb).Font = New System.Drawing.Font("Arial", 12, System.Drawing.FontStyle.Bold)
        nosave = 1
        nosavesimb = 1
        Call showsimb(sb, cb, simb, ncol, nstr, razv)
        ' The cursor cell moves one cell left, and xn follows it.
        If resimb = 8 Then
            picture1(indn).BackColor = System.Drawing.Color.FromArgb(oldcolor(indn))
            indn = indn - 1
            If picture1(indn).BackColor = System.Drawing.Color.White Then oldcolor(indn) = Col_white
            If picture1(indn).BackColor = System.Drawing.Color.Yellow Then oldcolor(indn) = Col_yellow
            If picture1(indn).BackColor = System.Drawing.Color.Red Then oldcolor(indn) = Col_red
            If picture1(indn).BackColor = System.Drawing.Color.Blue Then oldcolor(indn) = Col_blue
            If picture1(indn).BackColor = System.Drawing.Color.Beige Then oldcolor(indn) = Col_beige
            picture1(indn).BackColor = System.Drawing.Color.Cyan
            xn = xn - 1
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Call massimb_off(resimb, clik, oldcenter)
        Select Case razv
            ' This mirrors the left move: the last column (nb1 stepping by ncol) must be empty,
            ' each byte row copies bytes from their left neighbours starting at the right end, and
            ' the first column becomes 0.
            Case 0, 1
                nb = simb * cb
                nb1 = nb + ncol - 1
                nb2 = nb + cb - 1
                For i = nb1 To nb2 Step ncol
                    If fnt(i) > 0 Then Exit Sub
                Next
                Do
                    i = nb2
                    l = ncol - 1
                    Do
                        j = i - 1
                        fnt(i) = fnt(j)
                        i = j
                        l = l - 1
                    Loop While l > 0
                    fnt(j) = 0
                    If i = nb Then Exit Do
                    nb2 = nb2 - ncol
                Loop
            ' With bit 7 leftmost, a row's rightmost pixel is bit 0 of its last byte. Rows go
            ' bottom to top, and each byte is halved while bit 0 of the byte to its left is
            ' carried into bit 7.
            Case 2
                nb = simb * cb
                nb1 = nb + ncol / 8 - 1
                nb2 = nb + cb - 1
                For i = nb1 To nb2 Step ncol / 8
                    k = fnt(i) And 1
                    If k = 1 Then Exit Sub
                Next
                Do
                    i = nb2
                    l = ncol / 8 - 1
                    Do
                        j = i - 1
                        fnt(i) = fnt(i) \ 2
                        If l <= 0 Then Exit Do
                        k = fnt(j) And 1
                        If k = 1 Then fnt(i) = fnt(i) + 128
                        i = j
                        l = l - 1
                    Loop
                    If i = nb Then Exit Do
                    nb2 = nb2 - ncol / 8
                Loop
            ' With bit 0 leftmost, the rightmost pixel is bit 7 of the last byte. Each row is
            ' processed right to left: bit 7 is cleared, the byte is doubled, and bit 7 of the
            ' left byte enters bit 0. nb1 walks the last byte of each row, top to bottom, until it
            ' reaches nb.
            Case Else
                nb2 = simb * cb
                nb1 = nb2 + ncol / 8 - 1
                nb = nb1 + ncol / 8 * (nstr - 1)
                For i = nb1 To nb Step ncol / 8
                    If fnt(i) > 127 Then Exit Sub
                Next
                Do
                    i = nb1
                    l = ncol / 8 - 1
                    Do
                        j = i - 1
                        If fnt(i) > 127 Then fnt(i) = fnt(i) - 128
                        fnt(i) = 2 * fnt(i)
                        If l <= 0 Then Exit Do
                        If fnt(j) > 127 Then
                            fnt(i) = fnt(i) + 1
                        End If
                        i = j
                        l = l - 1
                    Loop
                    If nb1 = nb Then Exit Do
                    nb1 = nb1 + ncol / 8
                Loop
        End Select
        text1(simb).Font = New System.Drawing.Font("Arial", 12, System.Drawing.FontStyle.Bold)
        nosave = 1
        nosavesimb = 1
        Call showsimb(sb, cb, simb, ncol, nstr, razv)
        ' The cursor cell moves one cell right, and xn follows it.
        If resimb = 8 Then
            picture1(indn).BackColor = System.Drawing.Color.FromArgb(oldcolor(indn))
            indn = indn + 1
            If picture1(indn).BackColor = System.Drawing.Color.White Then oldcolor(indn) = Col_white
            If picture1(indn).BackColor = System.Drawing.Color.Yellow Then oldcolor(indn) = Col_yellow
            If picture1(indn).BackColor = System.Drawing.Color.Red Then oldcolor(indn) = Col_red
            If picture1(indn).BackColor = System.Drawing.Color.Blue Then oldcolor(indn) = Col_blue
            If picture1(indn).BackColor = System.Drawing.Color.Beige Then oldcolor(indn) = Col_beige
            picture1(indn).BackColor = System.Drawing.Color.Cyan
            xn = xn + 1
        End If
    End Sub


    ''' <summary>
    ''' Whenever the pointer enters Panel3, the code hides TextBox1, TextBox2 and Label4 to Label6.
    ''' </summary>
    Private Sub Panel3_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel3.MouseEnter
        Label4.Visible = False
        Label5.Visible = False
        TextBox1.Visible = False
        TextBox2.Visible = False
        Label6.Visible = False
    End Sub

    Private Sub TextBox3_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.DoubleClick
        ' Double-clicking fills the box with simb, the symbol index the move handlers use as the
        ' glyph offset simb * cb.
        TextBox3.Text = simb.ToString
    End Sub

    Private Sub TextBox4_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.DoubleClick
        ' This behaves like TextBox3 and writes the current simb into the box.
        TextBox4.Text = simb.ToString
    End Sub
End Class
