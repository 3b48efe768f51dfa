' Main window of a bitmap-font editor. The constructor builds a 16 by 16 grid of 256 character
' cells, labels its columns and rows in hex, and prefills printable ASCII from code 32 and
' Cyrillic from code 192. Button1 starts a new font: after a discard warning and the Form2 dialog,
' it shows the panels, calls newpicture to build the ncol by nstr pixel grid, and selects
' character 0. newpicture disposes the previous pixel boxes counted by jold before making new
' ones, so jold has to match the grid now on Panel3. When nosave is 1, both starting a new font
' and closing the form ask before going on.
Option Explicit On
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' text1 holds the character cells indexed by code. picture1 is re-dimensioned by newpicture to
    ''' hold the pixel boxes of the current glyph grid.
    ''' </summary>
    Public text1(256) As System.Windows.Forms.TextBox, picture1() As System.Windows.Forms.PictureBox

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label

    Public Sub New()
        InitializeComponent()
        Me.Text = "Редактор растровых шрифтов  v." + My.Application.Info.Version.ToString
        ' Cell i sits at column i Mod 16 and row i \ 16, 21 px and 25 px apart. For example, cell
        ' 37 lands in column 5, row 2, at (150, 99). Each cell is 22 px wide on a 21 px step, so
        ' neighbouring borders overlap by one pixel.
        For i = 0 To 255
            Me.text1(i) = New System.Windows.Forms.TextBox
            With text1(i)
                .Height = 27 : .Width = 22 : .Location = New System.Drawing.Point((i Mod 16) * 21 + 45, (i \ 16) * 25 + 49) : .BackColor = System.Drawing.Color.White : .BorderStyle = BorderStyle.FixedSingle : .Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular) : .TextAlign = HorizontalAlignment.Center : .Cursor = Cursors.Arrow
            End With
            ' Every cell is wired to the same four handlers, so one handler serves all 256 cells.
            AddHandler Me.text1(i).MouseEnter, AddressOf Me.text1MEnter
            AddHandler Me.text1(i).MouseLeave, AddressOf Me.text1MLeave
            AddHandler Me.text1(i).Click, AddressOf Me.text1Click
            AddHandler Me.text1(i).DoubleClick, AddressOf Me.text1DoubleClick
        Next
        Me.Panel1.Controls.AddRange(Me.text1)
        'The computations below generate "Aid labels" for the text boxes
        Dim Label(16), label2(16) As System.Windows.Forms.Label 'подписи
        For i = 0 To 16 - 1
            Label(i) = New System.Windows.Forms.Label
            With Label(i)
                ' Column headers 0 to F sit 3 px right of each cell column at y = 30, above the
                ' first row of cells.
                .Height = 22 : .Width = 22 : .Location = New System.Drawing.Point((i Mod 16) * 21 + 48, 30) : .Text = Hex(i) : .Font = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
            End With
        Next
        Me.Panel1.Controls.AddRange(Label)
        For i = 0 To 16 - 1
            label2(i) = New System.Windows.Forms.Label
            With label2(i)
                ' Each row label shows the row's first code in hex with an H suffix, so row 12
                ' reads "C0H".
                .Height = 22 : .Width = 32 : .Location = New System.Drawing.Point(10, (i) * 25 + 49) : .Text = Hex(i * 16) & "H" : .Font = New System.Drawing.Font("Arial", 9, FontStyle.Bold) : .TextAlign = ContentAlignment.MiddleRight
            End With
        Next
        Me.Panel1.Controls.AddRange(label2)
        'generate TEXT1 (array of textboxes - what is sufficient for production of the font - "ASCII")
        offs = 32 : For i = 0 To 15
            ' The third character here is a space placeholder. Cell 34 gets the double quote after
            ' the loop instead.
            tex = " ! #$%&'()*+,-./"
            Me.text1(i + offs).Text = Mid(tex, i + 1, 1)
        Next
        Me.text1(34).Text = """"
        offs = 48 : For i = 0 To 15
            tex = "0123456789:;<=>?"
            Me.text1(i + offs).Text = Mid(tex, i + 1, 1)
        Next
        offs = 64 : For i = 0 To 15
            tex = "@ABCDEFGHIJKLMNO"
            Me.text1(i + offs).Text = Mid(tex, i + 1, 1)
        Next
        offs = 80 : For i = 0 To 15
            tex = "PQRSTUVWXYZ[\]^_"
            Me.text1(i + offs).Text = Mid(tex, i + 1, 1)
        Next
        offs = 96 : For i = 0 To 15
            tex = "`abcdefghijklmno"
            Me.text1(i + offs).Text = Mid(tex, i + 1, 1)
        Next
        offs = 112 : For i = 0 To 15
            ' The two trailing spaces fill cells 126 and 127. Cell 126 is then given a tilde
            ' below.
            tex = "pqrstuvwxyz{|}  "
            Me.text1(i + offs).Text = Mid(tex, i + 1, 1)
        Next
        Me.text1(126).Text = "~"

        'Russian letters
        offs = 192 : For i = 0 To 15
            ' Capitals go to 192–223 and lowercase to 224–255, the positions these letters have in
            ' the Windows-1251 code page.
            tex = "АБВГДЕЖЗИЙКЛМНОП"
            Me.text1(i + offs).Text = Mid(tex, i + 1, 1)
        Next
        offs = 208 : For i = 0 To 15
            tex = "РСТУФХЦЧШЩЪЫЬЭЮЯ"
            Me.text1(i + offs).Text = Mid(tex, i + 1, 1)
        Next
        offs = 224 : For i = 0 To 15
            tex = "абвгдежзийклмноп"
            Me.text1(i + offs).Text = Mid(tex, i + 1, 1)
        Next
        offs = 240 : For i = 0 To 15
            tex = "рстуфхцчшщъыьэюя"
            Me.text1(i + offs).Text = Mid(tex, i + 1, 1)
        Next
    End Sub
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If nosave = 1 Then
            tex = "Выход из программы приведет к потере" & Chr(13)
            tex = tex & "несохраненных данных. Все равно выйти?"
            ' Cancel stays False only when the user answers Yes. Any other answer keeps the form
            ' open.
            e.Cancel = If(MsgBox(tex, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Предупреждение") = vbYes, False, True)


        End If

    End Sub
    ''' <summary>
    ''' Call only after ncol and nstr hold the chosen grid size. The pixel boxes are rebuilt from
    ''' scratch, not resized.
    ''' </summary>
    Public Sub newpicture(ncol, nstr) 'расчет новой сетки на панели picture — после выбора размерности
        ' jold is the box count from the previous call, so only boxes that were created get
        ' disposed. Disposing a control also removes it from Panel3.
        For i = 0 To jold - 1 'стереть старый массив picture
            picture1(i).Dispose()
        Next
        j = ncol * nstr 'количество пикселей на панели picture
        jold = j 'количество пикселей на старой картинке
        ' Box side x comes from width only. For example, ncol 48 gives 460/48 ≈ 9.6, ncol 32 gives
        ' 440/32 = 13.75, ncol 16 gives 385/16 ≈ 24, and ncol 8 gives 385/8/1.5 ≈ 32.
        If ncol = 48 Then
            x = 460 / ncol 'ширина и длина одного пиксела на сетке
        Else
            If ncol > 23 Then
                x = 440 / ncol 'ширина и длина одного пиксела на сетке
            Else
                x = 385 / ncol 'ширина и длина одного пиксела на сетке
            End If

            If ncol = 6 Then x = x / 2
            If ncol = 8 Then x = x / 1.5
        End If
        ' The old references kept by Preserve were disposed above, and each of the first j slots
        ' is overwritten by the loop.
        ReDim Preserve Me.picture1(j) 'перебраз. массив картинок
        For i = 0 To j - 1
            Me.picture1(i) = New System.Windows.Forms.PictureBox
            With picture1(i)
                ' Boxes step by x-1 so shared borders overlap. Box i goes to column i Mod ncol and
                ' row i \ ncol from origin (17, 49).
                .Height = x : .Width = x : .Location = New System.Drawing.Point((i Mod ncol) * (x - 1) + 17, (i \ ncol) * (x - 1) + 49) : .BackColor = System.Drawing.Color.White : .BorderStyle = BorderStyle.FixedSingle
            End With
            AddHandler Me.picture1(i).MouseEnter, AddressOf Me.picture1MEnter
            AddHandler Me.picture1(i).MouseLeave, AddressOf Me.picture1MLeave
            AddHandler Me.picture1(i).Click, AddressOf Me.picture1Click
        Next
        Me.Panel3.Controls.AddRange(Me.picture1) 'новая картинка

        Call cleargen()
        Call clearpict(sb, cb, ncol, nstr)
        ' x5 and x6 only feed the fallback hint text. For example, nstr 25 gives Round(2.25) = 2
        ' and 3.
        x5 = Math.Round(nstr * 0.09) 'автоматич коррекция размера рамки 
        x6 = nstr * 0.12
        ' Widths 6, 8, 12, 16, 40 and 48 get fixed hints. Any other width uses the x5–x6 range.
        If ncol = 6 Then
            Label16.Text = "Рекомендуемая толщина штриха  1  пкс."
        ElseIf ncol = 8 Then
            Label16.Text = "Рекомендуемая толщина штриха  1-2  пкс."
        ElseIf ncol = 12 Then
            Label16.Text = "Рекомендуемая толщина штриха  2  пкс."
        ElseIf ncol = 16 Then
            Label16.Text = "Рекомендуемая толщина штриха  2-3  пкс."
        ElseIf ncol = 40 Then
            Label16.Text = "Рекомендуемая толщина штриха  5-7  пкс."
        ElseIf ncol = 48 Then
            Label16.Text = "Рекомендуемая толщина штриха  6-8  пкс."
        Else
            Label16.Text = "Рекомендуемая толщина штриха " & Str(x5) & "-" & Str(x6) & " пкс."
        End If
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Invisibility of different controls on the entry
        Me.Panel1.Visible = False
        Me.Panel3.Visible = False
        Me.Panel4.Visible = False
        Me.Label10.Visible = False
        Me.Label11.Visible = False
        Me.Label12.Visible = False
        Me.TextBox3.Visible = False
        Me.TextBox4.Visible = False
        Me.TextBox5.Visible = False
        Me.Label14.Visible = False
        Me.TextBox6.Visible = False
        Me.Label6.Visible = False
        ' The selection and state flags start at zero or False before any font exists.
        simb = 0
        oldsimb = 0
        movie = 0
        oldgen = False
        ' TextBox3 and TextBox4 start at 32 and 255 while still hidden.
        Me.ComboBox1.Text = "Сокращенный"
        Me.TextBox3.Text = "32"
        Me.TextBox4.Text = "255"
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If nosave = 1 Then
            tex = "Изменения в текущем шрифте не сохранены, "
            tex = tex & "продолжение приведет к их безвозвратной потере. Продолжить?"
            If MsgBox(tex, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Предупреждение") = vbNo Then Exit Sub
        End If
        filemod = "" : frm = ""
        sintax = 0 'синтаксис (по умолчанию принимаем полный)
        tip = "new"
        ' ncol, nstr and newrazv are read after the dialog closes.
        Form2.ShowDialog(Me)
        ' If tip comes back as "end", the handler stops before changing any control, so the
        ' previous font display stays.
        If tip = "end" Then Exit Sub
        Me.Label10.Visible = False
        Me.Label11.Visible = False
        Me.Label12.Visible = False
        Me.TextBox3.Visible = False
        Me.TextBox4.Visible = False
        Me.TextBox5.Visible = False
        Me.Label14.Visible = False
        ' massimb_off runs with resimb, clik and oldcenter before the new grid is built.
        Call massimb_off(resimb, clik, oldcenter)
        tipZG = "Полный"
        Call tip_file(tipZG)
        ' razv takes the scan order chosen as newrazv.
        razv = newrazv
        Me.Label3.Visible = False
        Me.Panel1.Visible = True
        Me.Panel3.Visible = True
        Me.Panel4.Visible = True
        ' The grid is built only after Panel3 is visible.
        newpicture(ncol, nstr)
        Me.Label3.Visible = True
        ' razv 0–3 picks the scan description. For example, a 16 by 24 font with razv 2 shows
        ' "Шрифт 16 x 24, горизонтальная 1".
        If razv = 0 Then tex = "вертикальная 1  "
        If razv = 1 Then tex = "вертикальная 2 "
        If razv = 2 Then tex = "горизонтальная 1"
        If razv = 3 Then tex = "горизонтальная 2"
        Me.Label3.Text = "Шрифт " & ncol & " x " & nstr & ", " & tex
        ' Character 0 becomes the current and previous symbol and is marked red in the cell grid.
        simb = 0 : oldsimb = 0 : sb = 0
        Me.text1(simb).BackColor = Color.Red
        Call newhist(cb, sb, hp)
        ' tip is left at "end" once the new font is set up, and GenNull is cleared.
        tip = "end"
        GenNull = False
    End Sub
End Class
