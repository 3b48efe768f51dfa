' A bitmap-font glyph editor's click handlers: picture1 is a grid of cells for one glyph, and
' text1 is a row of character slots whose pixel bytes sit in fnt at offset slot*cb. A plain cell
' click toggles one bit in fnt and recolours the cell, while resimb values 1 to 8 hand the click
' to drawing or shifting routines. A slot click selects that glyph and redraws it through
' showsimb. A slot double click marks a copy source by setting movie, and the next slot click
' copies that glyph's bytes into the clicked slot.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "   sysmbols "

    Private Sub picture1Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        index = Array.IndexOf(picture1, sender)
        ' Each resimb mode from 1 to 8 hands the click to its own routine and exits, so the pixel
        ' toggle at the end runs only when resimb is outside 1 to 8.
        If resimb = 1 Then
            simb_left(sb, cb, simb, ncol, nstr, razv, xn, yn)
            nosavesimb = 1
            nosave = 1
            Exit Sub
        End If
        If resimb = 2 Then
            simb_right(sb, cb, simb, ncol, nstr, razv, xn, yn)
            nosavesimb = 1
            nosave = 1
            Exit Sub
        End If
        If resimb = 3 Then
            simb_up(sb, cb, simb, ncol, nstr, razv, xn, yn)
            nosavesimb = 1
            nosave = 1
            Exit Sub
        End If
        If resimb = 4 Then
            simb_down(sb, cb, simb, ncol, nstr, razv, xn, yn)
            nosavesimb = 1
            nosave = 1
            Exit Sub
        End If

        If resimb = 5 Then
            ' clik counts successive clicks and is passed on; only a right click in modes 7 and 8
            ' resets it to zero.
            clik = clik + 1
            newline(clik, index, ncol, nstr, xn, yn)
            nosavesimb = 1
            nosave = 1
            Exit Sub
        End If
        If resimb = 6 Then
            fill(index, nstr, ncol)
            nosavesimb = 1
            nosave = 1
            Exit Sub
        End If
        If resimb = 7 Then
            ' A right click restarts the click count without marking the font as changed.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                clik = 0
                newline2(clik, index, ncol, nstr, xn, yn)
                Exit Sub
            Else
                clik = clik + 1
                newline2(clik, index, ncol, nstr, xn, yn)
                nosavesimb = 1
                nosave = 1
                Exit Sub
            End If
        End If
        If resimb = 8 Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                clik = 0
                picture1(indn).BackColor = Color.FromArgb(oldcenter)
                Exit Sub
            Else
                clik = clik + 1
                circ(clik, index)
            End If
            Exit Sub
        End If

        ' Marks the slot as holding a glyph so its button turns black and bold.
        text1(simb).ForeColor = Color.Black
        fntsimb(simb) = True
        ' Slots below 32 and from 127 to 191 show a bullet once they hold pixels.
        If simb > 126 And simb < 192 Then
            text1(simb).Text = Chr(149)
        End If
        If simb < 32 Then
            text1(simb).Text = Chr(149)
        End If
        text1(simb).Font = New Font("Arial", 12, FontStyle.Bold)


        nosave = 1
        nosavesimb = 1

        ' clr records whether the cell is set. Setting a yellow or red cell makes it red, and any
        ' other cell blue; clearing restores its saved oldcolor.
        If clr(index) = False Then
            If picture1(index).BackColor = Color.FromArgb(Col_yellow) Or picture1(index).BackColor = Color.FromArgb(Col_red) Then
                picture1(index).BackColor = Color.FromArgb(Col_red)
            Else
                picture1(index).BackColor = Color.FromArgb(Col_blue)
            End If
            clr(index) = True
        Else
            picture1(index).BackColor = Color.FromArgb(oldcolor(index))
            clr(index) = False
        End If

       
        ' For razv 0 and 1 each byte holds eight vertical pixels of one column, with ncol bytes
        ' per eight-row band. With ycur=10, xcur=3 and ncol=8, the byte is 1*8+3=11 and the bit is
        ' 2, or 7-2=5 when razv is 1.
        If razv < 2 Then
            j = ycur \ 8
            nb1 = j * ncol + xcur
            n = ycur Mod 8
            nb = simb * cb + nb1
            If razv = 1 Then
                n = 7 - n
            End If
            ' Adding or subtracting 2^n is a bit toggle only while clr(index) matches the stored
            ' bit, which the toggle above keeps in step.
            If clr(index) Then
                fnt(nb) = fnt(nb) + 2 ^ n
            Else
                fnt(nb) = fnt(nb) - 2 ^ n
            End If
        Else
            ' For razv 2 and up each row takes ncol\8 bytes across. With xcur=10, ycur=2 and
            ' ncol=16, the byte is 2*2+1=5 and the bit is 2, or 5 when razv is 2.
            j = xcur \ 8
            nb1 = ycur * (ncol \ 8) + j
            n = xcur Mod 8
            nb = simb * cb + nb1
            If razv = 2 Then
                n = 7 - n
            End If
            If clr(index) Then
                fnt(nb) = fnt(nb) + 2 ^ n
            Else
                fnt(nb) = fnt(nb) - 2 ^ n
            End If
        End If

    End Sub

#End Region

   


    Private Sub text1MEnter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub text1MLeave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Selects the clicked slot: sb becomes its byte offset, the old highlight is cleared and the
    ''' glyph is shown. If a double click left movie at 1, the click copies instead.
    ''' </summary>
    Private Sub text1Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        simb = Array.IndexOf(text1, sender)
        sb = simb * cb
        text1(oldsimb).BackColor = Color.White
        text1(simb).BackColor = Color.Red
        oldsimb = simb
        showsimb(sb, cb, simb, ncol, nstr, razv)
        newhist(cb, sb, hp)

        If movie = 1 Then
            ' Clicking the source slot again cancels the pending copy.
            If simb = simb1 Then
                text1(simb).BackColor = Color.Red
                movie = 0
                oldsimb = simb
            Else
                sb = simb * cb
                newhist(cb, sb, hp)
                j = 0
                sb1 = simb1 * cb
                ' Copies the cb bytes of the source glyph into the target; j becomes 1 if any
                ' copied byte is nonzero.
                For nb1 = 0 To cb - 1
                    fnt(nb1 + sb) = fnt(nb1 + sb1)
                    If fnt(nb1 + sb1) > 0 Then j = 1
                Next
                ' An all-zero copy leaves the target marked empty, so bullet slots lose their
                ' bullet.
                If j = 0 Then
                    text1(simb).ForeColor = Color.LightGray
                    fntsimb(simb) = False
                    If simb > 126 And simb < 192 Then
                        text1(simb).Text = ""
                    End If
                    If simb < 32 Then
                        text1(simb).Text = ""
                    End If
                Else
                    text1(simb).Font = New Font("Arial", 12, FontStyle.Bold)
                    text1(simb).ForeColor = Color.Black
                    fntsimb(simb) = True
                    If simb > 126 And simb < 192 Then
                        text1(simb).Text = Chr(149)
                    End If
                    If simb < 32 Then
                        text1(simb).Text = Chr(149)
                    End If
                End If
                nosave = 1
                nosavesimb = 1
                GenNull = False
                ' The newhist call before the copy and the savehist call after it bracket the
                ' change.
                savehist(cb, sb, hp)
                nb = sb  'position
                showsimb(sb, cb, simb, ncol, nstr, razv)
                text1(simb1).BackColor = Color.White
                text1(simb).BackColor = Color.Red
                movie = 0
                Exit Sub
            End If
        End If
        text1(oldsimb).BackColor = Color.White
        text1(simb).BackColor = Color.Red
        sb = simb * cb
        newhist(cb, sb, hp)
        nb = sb 'position
        showsimb(sb, cb, simb, ncol, nstr, razv)
        nosavesimb = 0

    End Sub

    ''' <summary>
    ''' Records slot i as the copy source in simb1 and sb1 and marks it blue. movie=1 makes the next
    ''' text1Click copy this glyph.
    ''' </summary>
    Private Sub text1DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        i = Array.IndexOf(text1, sender)
        oldsimb = simb
        simb = i
        simb1 = simb
        text1(oldsimb).BackColor = Color.White
        text1(simb).BackColor = Color.Blue
        sb1 = simb * cb
        movie = 1
    End Sub

End Class
