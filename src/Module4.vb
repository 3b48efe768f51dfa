''' <summary>
''' Edits bits in the shared font buffer fnt, where each character's bytes start at simb * cb or at
''' sb. mirror flips one character left to right in either storage layout. g0, g1, v0 and v1 map a
''' cell Index of a 48-wide grid to a byte and a bit and set that bit when clr(Index) is True. They
''' differ in whether Index runs along bytes or down bit positions, and in bit order. addrhex
''' rewrites the Form1.TextBox5 entry into a number or an &amp;H-prefixed string.
''' </summary>
Module Module4


    Public Sub mirror(ByVal simb, ByVal ncol, ByVal nstr, ByVal cb)
        ' With razv 0 or 1, the ncol bytes of each of the nstr/8 rows are reversed; for ncol = 8
        ' this swaps nb with nb+7, then nb+1 with nb+6, down to nb+3 with nb+4.
        If razv <= 1 Then


            k = nstr / 8 - 1
            For j = 0 To k
                nb = simb * cb + ncol * j
                nb1 = nb + ncol / 2 - 1
                nb2 = nb + ncol - 1
                For i = nb To nb1
                    ks = fnt(i)
                    fnt(i) = fnt(nb2)
                    fnt(nb2) = ks
                    nb2 = nb2 - 1
                Next i
            Next j
        Else 'раз > 1
            ' In the horizontal layouts each pixel row takes ncol/8 bytes, and the row is rebuilt
            ' from a bit string.
            nb = simb * cb
            For x = 1 To nstr
                tex1 = ""
                For i = nb To nb + ncol / 8 - 1
                    tex = ""
                    m = fnt(i)

                    If (m > 127) Then
                        m = m - 128 : tex = tex & "1"
                    Else
                        tex = tex & "0"
                    End If
                    If (m > 63) Then
                        m = m - 64 : tex = tex & "1"
                    Else
                        tex = tex & "0"
                    End If
                    If (m > 31) Then
                        m = m - 32 : tex = tex & "1"
                    Else
                        tex = tex & "0"
                    End If

                    If (m > 15) Then
                        m = m - 16 : tex = tex & "1"
                    Else
                        tex = tex & "0"
                    End If

                    If (m > 7) Then
                        m = m - 8 : tex = tex & "1"
                    Else
                        tex = tex & "0"
                    End If

                    If (m > 3) Then
                        m = m - 4 : tex = tex & "1"
                    Else
                        tex = tex & "0"
                    End If

                    If (m > 1) Then
                        m = m - 2 : tex = tex & "1"
                    Else
                        tex = tex & "0"
                    End If

                    If (m = 1) Then
                        tex = tex & "1"
                    Else
                        tex = tex & "0"
                    End If
                    ' Prepending each byte's MSB-first bits reverses the byte order, and zeroing
                    ' the byte lets the loop below add bits.
                    fnt(i) = 0 : tex1 = tex & tex1


                Next i

                For j = 0 To ncol - 1

                    n = j \ 8 + nb
                    k = j Mod 8

                    tex = Mid(tex1, j + 1, 1)

                    ' Character j+1 lands in bit j Mod 8 of byte j\8, which reverses the bit
                    ' order; with ncol = 8, &H01 gives "00000001" and becomes &H80.
                    If tex = "1" Then fnt(n) = fnt(n) + 2 ^ k
                Next j

                nb = nb + ncol / 8
            Next x

        End If

    End Sub

    Public Sub g0(ByVal Index, ByVal ncol, ByVal nstr, ByVal sb)
        l = Index \ 48 'номер байта из последовательности
        x = Index Mod 48 'смещение внутри последовательности
        k = x \ 8   'номер (смещение) байта
        x = Index Mod 8  'от 0 до 7 (разряд в этом байте).
        ' g0 stores bits MSB first; with Index 50 and ncol = 16: l = 1, k = 0, bit 7 - 2 = 5, byte
        ' sb + 2.
        x = 7 - x
        offs = (ncol / 8) * l + k
        nb = sb + offs
        ' The bit is added, not ORed, so it must be clear beforehand or the sum carries into other
        ' bits.
        If clr(Index) = True Then fnt(nb) = (fnt(nb) + 2 ^ x)

    End Sub
    Public Sub g1(ByVal Index, ByVal ncol, ByVal nstr, ByVal sb)
        l = Index \ 48 'номер байта из последовательности
        x = Index Mod 48 'смещение внутри последовательности
        k = x \ 8   'номер (смещение) байта
        ' Same addressing as g0, but using bit Index Mod 8 directly, so Index 50 sets bit 2
        ' instead of bit 5.
        x = Index Mod 8  'от 0 до 7 (разряд в этом байте).
        offs = (ncol / 8) * l + k
        nb = sb + offs

        If clr(Index) = True Then fnt(nb) = (fnt(nb) + 2 ^ x)

    End Sub
    Public Sub v0(ByVal Index, ByVal ncol, ByVal nstr, ByVal sb)
        ' Index falls into bands of 384 cells, 8 rows of 48; the row in the band picks the bit and
        ' the column picks the byte. Index 500: k = 1, l = 116, y = 2, offs = 20, giving bit 2 of
        ' byte sb + ncol + 20.
        k = Index \ 384
        l = Index - (k * 384)
        y = l \ 48
        offs = l Mod 48
        nb1 = (k * ncol) + offs
        nb = sb + nb1
        If clr(Index) = True Then fnt(nb) = (fnt(nb) + 2 ^ y)
    End Sub
    Public Sub v1(ByVal Index, ByVal ncol, ByVal nstr, ByVal sb)
        k = Index \ 384
        l = Index - (k * 384)
        y = l \ 48
        offs = l Mod 48
        nb1 = (k * ncol) + offs
        nb = sb + nb1
        ' Reverses v0's bit order, so row y of the band sets bit 7 - y.
        If clr(Index) = True Then fnt(nb) = (fnt(nb) + 2 ^ (7 - y))
    End Sub

    Public Sub addrhex(ByRef tex4, ByRef adr)
        ' adr stays 1 for every recognised form and becomes 0 only when nothing matches, which
        ' includes empty text.
        adr = 1
        If IsNumeric(Form1.TextBox5.Text) = True Then tex4 = Form1.TextBox5.Text : Exit Sub
        x1 = Len(Form1.TextBox5.Text)
        ' An entry already starting with &h or &H returns without assigning tex4, so the caller's
        ' tex4 keeps its earlier value.
        If Left(Form1.TextBox5.Text, 2) = "&h" Or Left(Form1.TextBox5.Text, 2) = "&H" Then Exit Sub
        tex2 = Left(Form1.TextBox5.Text, 1)
        ' $1F, #1F, 0x1F and 1Fh all become &H1F; only lowercase 0x is recognised.
        If tex2 = "$" Or tex2 = "#" Then tex4 = "&H" & Right(Form1.TextBox5.Text, x1 - 1) : Exit Sub
        tex2 = Left(Form1.TextBox5.Text, 2)
        If tex2 = "0x" Then tex4 = "&H" & Right(Form1.TextBox5.Text, x1 - 2) : Exit Sub
        tex2 = Right(Form1.TextBox5.Text, 1)
        If tex2 = "h" Or tex2 = "H" Then tex4 = "&H" & Left(Form1.TextBox5.Text, x1 - 1) : Exit Sub
        adr = 0

    End Sub
End Module
