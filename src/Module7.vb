''' <summary>
''' Keeps a short undo history of the slice fnt(sb) to fnt(sb+cb-1) and updates form controls to
''' match. hist maps six slots to columns of fnthist, with 255 marking an empty slot. Slot 5 holds
''' the base state, lower slots hold newer states, and hp is the current slot. newhist must run
''' first to seed the base. savehist then records each change, and undo and redo move hp, copy the
''' column back into fnt, redraw through showsimb, and toggle Button20 and Button21 to show which
''' steps are possible. tools swaps button images for the chosen tool, and tip_file shows or hides
''' controls depending on the file type.
''' </summary>
Module Module7

    ''' <summary>
    ''' Resets the history by marking slots 0 to 4 empty and storing the current slice as the base
    ''' in slot 5 and column 5, so both step buttons are hidden.
    ''' </summary>
    Public Sub newhist(ByVal cb, ByVal sb, ByRef hp)
        For i = 0 To 4
            hist(i) = 255
        Next

        ' Later saves only ever write slots below hp, so slot 5 keeps the base state until newhist
        ' runs again.
        hp = 5
        hist(hp) = hp
        itemp = cb - 1
        For nb1 = 0 To itemp
            fnthist(nb1, 5) = fnt(nb1 + sb)
        Next
        attrhist(5, 0) = 0 : attrhist(5, 1) = 0
        Form1.Button20.Visible = False
        Form1.Button21.Visible = False
    End Sub

    ''' <summary>
    ''' Records the current slice as the newest state. If hp &gt; 0, hp moves one slot lower, after
    ''' first discarding any newer states left over from undo. If hp is already 0, all five newer
    ''' slots are full, so the slots rotate and hp stays 0.
    ''' </summary>
    Public Sub savehist(ByVal cb, ByVal sb, ByRef hp)
        If hp > 0 Then
            itemp = hp - 1

            ' A value below 255 in the slot under hp means redo states exist. Clearing slots 0 to
            ' hp-1 drops them, and Button21 is hidden because nothing newer remains.
            If hist(itemp) < 255 Then
                For D = 0 To itemp
                    hist(D) = 255

                Next

                Form1.Button21.Visible = False
            End If

            hp = itemp
            ' The new state takes the first column that no older slot holds. After a rotation
            ' that is not always the column numbered hp.
            hist(hp) = 0
            ' The search covers only slots hp+1 onward, which hold the kept states. Example: hist
            ' = [255,255,255,1,0,5] with hp now 2: 0 is found at slot 4 and 1 at slot 3, but 2 is
            ' free, so hist(2) = 2.
            Do While Array.IndexOf(hist, hist(hp), hp + 1) >= 0
                hist(hp) = hist(hp) + 1
            Loop

        Else
            ' Slots 0 to 3 shift one place older, and the column from slot 4 moves to slot 0 to be
            ' overwritten, so that state is lost while the base in slot 5 stays. Example:
            ' [4,3,2,1,0,5] becomes [0,4,3,2,1,5], and column 0 receives the new state.
            itemp = hist(4)
            hist(4) = hist(3)
            hist(3) = hist(2)
            hist(2) = hist(1)
            hist(1) = hist(0)
            hist(0) = itemp

        End If

        ' The slice and the current resimb, clik, indn and oldcolor(indn) go into the chosen
        ' column. Button20 is shown because an older state now exists.
        i = hist(hp)
        itemp = cb - 1
        For nb1 = 0 To itemp
            fnthist(nb1, i) = fnt(nb1 + sb)
        Next
        attrhist(i, 0) = resimb : attrhist(i, 1) = clik : attrhist(i, 2) = indn : attrhist(i, 3) = oldcolor(indn)
        Form1.Button20.Visible = True

    End Sub
    ''' <summary>
    ''' Moves hp one slot newer, copies that column into fnt and redraws. Call it only while
    ''' Button21 is visible, because at hp = 0 it would read hist(-1).
    ''' </summary>
    Public Sub redo(ByVal sb, ByVal cb, ByVal simb, ByVal ncol, ByVal nstr, ByVal razv)
        hp -= 1
        p = hist(hp)
        itemp = cb - 1
        For nb1 = 0 To itemp
            fnt(nb1 + sb) = fnthist(nb1, p)
        Next
        Form1.Button20.Visible = True
        showsimb(sb, cb, simb, ncol, nstr, razv)

        ' Button21 stays visible only if a newer slot still holds a state. Slot 0 has no newer
        ' slot, and a 255 in the next slot means those states were discarded.
        If hp = 0 Then
            Form1.Button21.Visible = False

        Else
            If hist(hp - 1) = 255 Then
                Form1.Button21.Visible = False
            End If

        End If

    End Sub
    ''' <summary>
    ''' Moves hp one slot older and restores that column. Button20 is hidden on reaching slot 5, the
    ''' base. Button21 is shown because the state just left is now newer.
    ''' </summary>
    Public Sub undo(ByVal sb, ByVal cb, ByVal simb, ByVal ncol, ByVal nstr, ByVal razv)
        hp += 1
        p = hist(hp)
        itemp = cb - 1
        For nb1 = 0 To itemp
            fnt(nb1 + sb) = fnthist(nb1, p)
        Next
        If hp = 5 Then
            Form1.Button20.Visible = False
        End If
        showsimb(sb, cb, simb, ncol, nstr, razv)
        Form1.Button21.Visible = True
    End Sub

    ''' <summary>
    ''' Resets Button11 to Button18 in each case and gives only the chosen tool's button its image
    ''' whose name ends in r. A resimb of 0, or any value with no case, changes nothing.
    ''' </summary>
    Public Sub tools(ByVal resimb, ByVal clik, ByVal indn)
        If resimb = 0 Then Exit Sub
        Select Case resimb
            Case 1
                Form1.Button11.Image = My.Resources.bigx_r
                Form1.Button12.Image = My.Resources.littx
                Form1.Button13.Image = My.Resources.bigy
                Form1.Button14.Image = My.Resources.litty
                Form1.Button15.Image = My.Resources.line
                Form1.Button16.Image = My.Resources.line2
                Form1.Button17.Image = My.Resources.circ
                Form1.Button18.Image = My.Resources.fill
                ' In a single-line If, everything after Then depends on clik = 1, including the
                ' inner If and its Else. So clr(indn) becomes 0, and picture1(indn) turns yellow
                ' if it was red, otherwise white. Cases 5 and 7 skip this step.
                If clik = 1 Then clr(indn) = 0 : If Form1.picture1(indn).BackColor = Color.Red Then Form1.picture1(indn).BackColor = Color.Yellow Else Form1.picture1(indn).BackColor = Color.White
            Case 2
                Form1.Button11.Image = My.Resources.bigx
                Form1.Button12.Image = My.Resources.littxr
                Form1.Button13.Image = My.Resources.bigy
                Form1.Button14.Image = My.Resources.litty
                Form1.Button15.Image = My.Resources.line
                Form1.Button16.Image = My.Resources.line2
                Form1.Button17.Image = My.Resources.circ
                Form1.Button18.Image = My.Resources.fill
                If clik = 1 Then clr(indn) = 0 : If Form1.picture1(indn).BackColor = Color.Red Then Form1.picture1(indn).BackColor = Color.Yellow Else Form1.picture1(indn).BackColor = Color.White
            Case 3
                Form1.Button11.Image = My.Resources.bigx
                Form1.Button12.Image = My.Resources.littx
                Form1.Button13.Image = My.Resources.bigyr
                Form1.Button14.Image = My.Resources.litty
                Form1.Button15.Image = My.Resources.line
                Form1.Button16.Image = My.Resources.line2
                Form1.Button17.Image = My.Resources.circ
                Form1.Button18.Image = My.Resources.fill
                If clik = 1 Then clr(indn) = 0 : If Form1.picture1(indn).BackColor = Color.Red Then Form1.picture1(indn).BackColor = Color.Yellow Else Form1.picture1(indn).BackColor = Color.White
            Case 4
                Form1.Button11.Image = My.Resources.bigx
                Form1.Button12.Image = My.Resources.littx
                Form1.Button13.Image = My.Resources.bigy
                Form1.Button14.Image = My.Resources.littyr
                Form1.Button15.Image = My.Resources.line
                Form1.Button16.Image = My.Resources.line2
                Form1.Button17.Image = My.Resources.circ
                Form1.Button18.Image = My.Resources.fill
                If clik = 1 Then clr(indn) = 0 : If Form1.picture1(indn).BackColor = Color.Red Then Form1.picture1(indn).BackColor = Color.Yellow Else Form1.picture1(indn).BackColor = Color.White
            Case 5
                Form1.Button11.Image = My.Resources.bigx
                Form1.Button12.Image = My.Resources.littx
                Form1.Button13.Image = My.Resources.bigy
                Form1.Button14.Image = My.Resources.litty
                Form1.Button15.Image = My.Resources.liner
                Form1.Button16.Image = My.Resources.line2
                Form1.Button17.Image = My.Resources.circ
                Form1.Button18.Image = My.Resources.fill
            Case 6
                Form1.Button11.Image = My.Resources.bigx
                Form1.Button12.Image = My.Resources.littx
                Form1.Button13.Image = My.Resources.bigy
                Form1.Button14.Image = My.Resources.litty
                Form1.Button15.Image = My.Resources.line
                Form1.Button16.Image = My.Resources.line2
                Form1.Button17.Image = My.Resources.circ
                Form1.Button18.Image = My.Resources.fillr
                If clik = 1 Then clr(indn) = 0 : If Form1.picture1(indn).BackColor = Color.Red Then Form1.picture1(indn).BackColor = Color.Yellow Else Form1.picture1(indn).BackColor = Color.White
            Case 7
                Form1.Button11.Image = My.Resources.bigx
                Form1.Button12.Image = My.Resources.littx
                Form1.Button13.Image = My.Resources.bigy
                Form1.Button14.Image = My.Resources.litty
                Form1.Button15.Image = My.Resources.line
                Form1.Button16.Image = My.Resources.line2r
                Form1.Button17.Image = My.Resources.circ
                Form1.Button18.Image = My.Resources.fill

        End Select
    End Sub

    ''' <summary>
    ''' Hides the four labels, three combo boxes and the check box when tipzg equals "Модель", and
    ''' shows them for any other value.
    ''' </summary>
    Public Sub tip_file(ByVal tipzg)
        If tipzg = "Модель" Then
            Form1.Label9.Visible = False : Form1.Label10.Visible = False : Form1.Label13.Visible = False : Form1.Label15.Visible = False
            Form1.ComboBox1.Visible = False : Form1.ComboBox2.Visible = False : Form1.ComboBox3.Visible = False : Form1.CheckBox1.Visible = False
        Else
            Form1.Label9.Visible = True : Form1.Label10.Visible = True : Form1.Label13.Visible = True : Form1.Label15.Visible = True
            Form1.ComboBox1.Visible = True : Form1.ComboBox2.Visible = True : Form1.ComboBox3.Visible = True : Form1.CheckBox1.Visible = True

        End If
    End Sub


End Module
