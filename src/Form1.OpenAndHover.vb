Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click 'Обработка событий на кнопке Открыть файл 
        ' This warns before unsaved edits are discarded.
        If nosave = 1 Then
            tex = "Изменения в текущем шрифте не сохранены, "
            tex = tex + "продолжение приведет к их безвозвратной потере. Продолжить?"
            If MsgBox(tex, MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Предупреждение") = MsgBoxResult.No Then 'если нужно сохранить текущий шрифт
                Exit Sub
            End If
        End If
        sintax = 0
        filemod = ""
        Call massimb_off(resimb, clik, oldcenter) 'устанавливается в начальное положение элемент управления - текущий символ
        loadtype = 7 'тип для диалога при автоопределении формата
        ' The current format is kept so that a cancelled or failed load (loadtype 2) can restore
        ' it.
        oldpos = pos
        oldncol = ncol
        oldnstr = nstr
        memsimb = simb
        OpenFileDialog1.InitialDirectory = Application.StartupPath + "\Fonts"
        'устанавливаются начальный путь загрузки файла, фильтр типов файлов и заголовок диалога загрузки 
        tex = "Файлы знакогенератора(*.fnt)|*.fnt|Файлы знакогенератора(*.hex)|*.hex|Все файлы(*.*)|*.*"
        OpenFileDialog1.Filter = tex
        OpenFileDialog1.Title = "Загрузить файл знакогенератора"
        OpenFileDialog1.FileName = "" 'сброс имени загружаемого файла
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            'вызов стандартного диалога загрузки файла , формирование фильтра и пути в окне 'Открыть файл'
            f = FreeFile() 'вызов нового номера файла, при каждой загрузке файла
            tex = ""
            fileN = OpenFileDialog1.FileName 'сохраняется имя выбранного файла
            fileload = fileN 'сохранение атрибута для последующей передачи в модуль
        Else
            loadtype = 2 'если диалог не выбран, для модуля устанавливаю тип диалога
            GoTo thenothing
        End If
        If fileload = "" Then Exit Sub 'если выбран кнопка "Отмена", прерывается обработка события 
        Me.Cursor = Cursors.AppStarting 'изменение курсора
        Call AutoLoad(sintax, fileload, recog, ncol, nstr, cb, newrazv, oldpos, pos, f, filelen, ver, ts, frm, cf, la, ru, rl, zn, tipZG) 'в процедуру передаются все общие величины
        ' A model file always loads from glyph 0, and the visible range is set to 0..63.
        If frm = "Модель" Then 'если файл распознан
            recog = True
            tipZG = "Модель"
            pos = True 'прямое изображение
            CheckBox1.Checked = False
            CheckBox1.Visible = False
            tex3 = "Распознан файл моделей " + tex2 + "." + Chr(13)
            tex3 = tex3 + "Он будет загружен в образ начиная" + Chr(13)
            tex3 = tex3 + "c адреса таблицы символов 0H"
            MsgBox(tex3, MsgBoxStyle.Information, "Информация")
            filemod = tex2
            ComboBox1.Text = "Произвольный"
            TextBox3.Text = "0"
            TextBox4.Text = "63"
            Call newpicture(ncol, nstr)
            Call tip_file(tipZG)
            GoTo model_load
        End If
        Me.Cursor = Cursors.Arrow
        ' On a format error the file is closed and the load follows the cancel path, which
        ' restores the previous format.
        If sintax = 1 Then 'если ошибка формата файла
            FileClose(f)
            loadtype = 2
            GoTo thenothing
        ElseIf recog Then
            GoTo thenothing
        Else 'если загружается файл формата "hex"
            tip = "load"
            Form2.ShowDialog(Me)
            If tip = "end" Then
                FileClose(f)
                loadtype = 2 : GoTo thenothing 'если нажата кнопка Отмена: прежний формат восстанавливается
            End If
        End If
thenothing:
        If loadtype = 6 And ts = 2 Then 'если загружается строка дочитывания шрифта из модуля выполняется следующее: 
            ' The read data goes in from glyph 192. Example: cb=8 puts it at byte 1536. The loop
            ' copies filelen+1 bytes.
            x = 192 * cb
            For i = 0 To filelen
                If pos Then
                    fnt(i + x) = fntin(i)
                Else : fnt(i + x) = Not (fntin(i))
                End If
            Next i
            sb = 0
            Call showsimb(sb, cb, simb, ncol, nstr, razv)
            FileClose(f)
            GoTo there_is_exit
        End If
        If loadtype = 2 Then 'если команда исходила от диалога файл не выбран
            If razv = 255 Then Exit Sub
            nstr = oldnstr
            ncol = oldncol
            pos = oldpos
            ' This restores bytes per glyph from the kept size. Example: 8x8 gives 8.
            cb = nstr * ncol / 8
            Exit Sub 'то прерывается обработка события  
        Else                  'иначе: 
            razv = newrazv
            oldpos = pos
            oldncol = ncol
            oldnstr = nstr
            memsimb = simb
            If razv = 0 Then Form2.RadioButton1.Checked = True 'изменяется положение переключателей на диалоге "Формат шрифта"
            If razv = 1 Then Form2.RadioButton2.Checked = True
            If razv = 2 Then Form2.RadioButton3.Checked = True
            If razv = 3 Then Form2.RadioButton4.Checked = True
            If pos Then
                Form2.CheckBox2.Checked = False
                CheckBox1.Checked = False
            Else
                Form2.CheckBox2.Checked = True
                CheckBox1.Checked = True
            End If
            ' Bytes per glyph come from a fixed table by width. Example: width 12 gives 24, width
            ' 16 gives 32 for height 16 and 48 otherwise.
            If ncol = 6 Then cb = 6
            If ncol = 8 Then cb = 8
            If ncol = 12 Then cb = 8 * 3
            If ncol = 16 Then
                If nstr = 16 Then cb = 8 * 4 Else cb = 8 * 6
            End If
            If ncol = 24 Then cb = 8 * 12
            If ncol = 32 Then cb = 8 * 20
            If ncol = 40 Then cb = 8 * 30
            If ncol = 48 Then cb = 8 * 42
            Call newpicture(ncol, nstr) 'то  вызывается процедура newpicture, в которой происходит удаление и
            'создание новых элементов массива picture1 и text1  соответственно новому формату, выводится надпись,
            'обновляется ComboBox1
        End If
        If recog Then 'если распознан файл знакогенератора (модели):
            FileClose(f)
            Call fontDefolt() 'изменяется значение  объявляемой переменной scode и RadioButton1 соответствующее шрифту    
            sb = 0 : nb = 0
            Call clearpict(sb, cb, ncol, nstr) 'очищаются картинки
            If razv = 0 Then Form2.RadioButton1.Checked = True
            If razv = 1 Then Form2.RadioButton2.Checked = True
            If razv = 2 Then Form2.RadioButton3.Checked = True
            If razv = 3 Then Form2.RadioButton4.Checked = True
            If pos Then
                Form2.CheckBox2.Checked = False
                CheckBox1.Checked = False
            Else
                Form2.CheckBox2.Checked = True
                CheckBox1.Checked = True
            End If
            If loadtype = 7 And ts = 2 Then 'если код возврата функции автоопределения т.е загружен файл модели:
                cleargen() 'очищается знакогенератор
                Call clearpict(sb, cb, ncol, nstr)
                x = 192 * cb
                For i = 0 To filelen
                    If pos Then
                        fnt(i + x) = fntin(i)
                    Else : fnt(i + x) = Not (fntin(i))
                    End If
                Next i
                razv = newrazv
                oldpos = pos
                oldncol = ncol
                oldnstr = nstr
                memsimb = simb
                sb = 0
                Call showsimb(sb, cb, simb, ncol, nstr, razv)
                GoTo there_is_exit
            End If
            Call cleargen() 'очищается знакогенератор
            Call clearpict(sb, cb, ncol, nstr)
            If tipZG = "Полный" Then deltaStart = 0
            ' A short table starts at glyph 32 and the Cyrillic table at glyph 192. Example: cb=8
            ' gives offsets 256 and 1536.
            If tipZG = "Сокращенный" Then deltaStart = cb * 32
            If tipZG = "Кириллица" Then deltaStart = cb * 192
            ' &H15000 is 86016. Indices past filelen+deltaStart are zeroed so nothing from the
            ' previous font remains.
            k = &H15000 'опред. длина 8бит*(32+32+64+64+86) - (8 строк сокращенного ОК по 256 байт) 
            For i = 0 To k
                If i <= filelen + deltaStart Then
                    If pos Then
                        fnt(i + deltaStart) = fntin(i)
                    Else : fnt(i + deltaStart) = Not (fntin(i))
                    End If
                Else : fnt(i) = &H0
                End If
            Next i 'по символьно строятся картинки знакогенератора
            GoTo there_is_exit
        End If
model_load:
        Call cleargen() 'очищается знакогенератор
        Call clearpict(sb, cb, ncol, nstr)
        deltaStart = 0
        If tipZG = "Полный" Then deltaStart = 0
        If tipZG = "Сокращенный" Then deltaStart = cb * 32
        If tipZG = "Кириллица" Then deltaStart = cb * 192
        If tipZG = "Модель" Then deltaStart = 0
        For i = 0 To &H15000
            If i <= filelen + deltaStart Then
                If pos Then
                    fnt(i + deltaStart) = fntin(i)
                Else : fnt(i + deltaStart) = Not (fntin(i))
                End If
            Else : fnt(i) = &H0
            End If
        Next i
there_is_exit:
        GenNull = False 
        'переменная устанавливается при загрузке знакогенератора(при распознании модели несущественно)
        Panel1.Visible = True : Panel3.Visible = True : Panel4.Visible = True
        Call tip_file(tipZG) 'вызов проц. tip_file(tipZG) изменения ComboBox1 согл. загруз. фал  
        If razv = 0 Then tex = "вертикальная 1  "
        If razv = 1 Then tex = "вертикальная 2  "
        If razv = 2 Then tex = "горизонтальная 1"
        If razv = 3 Then tex = "горизонтальная 2"
        Label3.Text = "Шрифт " + CStr(ncol) + " x " + CStr(nstr) + ", " + tex
        ' A glyph counts as non-empty if any of its cb bytes is nonzero. Codes below 32 and
        ' 127..191 get a Chr(149) mark in place of a label.
        For simb = 0 To 255 'теперь определяется, какие символы содержат точки и они заносятся в массив
            nb = simb * cb
            nb1 = nb + cb - 1
            For i = nb To nb1
                If fnt(i) > 0 Then
                    fntsimb(simb) = True
                    text1(simb).ForeColor = Color.Black
                    If simb > 126 And simb < 192 Then
                        text1(simb).Text = Chr(149) : End If
                    If simb < 32 Then
                        text1(simb).Text = Chr(149)
                    End If
                    Exit For
                End If
            Next i
        Next simb
        ' The old highlights are cleared before the new current glyph is marked red below.
        text1(oldsimb).BackColor = Color.White
        text1(memsimb).BackColor = Color.White
        If tipZG = "Полный" Or tipZG = "Модель" Then simb = 0
        If tipZG = "Сокращенный" Then simb = 32
        If tipZG = "Кириллица" Then
            ' When loadtype is 6, a Cyrillic table still opens at glyph 32.
            If loadtype = 6 Then simb = 32 Else simb = 192
        End If
        ComboBox1.Text = tipZG
        oldsimb = simb
        ' The freshly loaded font counts as saved.
        nosave = 0
        text1(simb).BackColor = Color.Red
        sb = simb * cb
        nb = sb
        Call showsimb(sb, cb, simb, ncol, nstr, razv)
        nosavesimb = 0
        Me.Cursor = Cursors.Arrow
        'если загрузка файла прошла вызывается процедура заполнения истории
        Call newhist(cb, sb, hp)
    End Sub
    ' для всех picture1 одна процедура обработки события MOUSE_ENTER (курсор входит в элемент управления)
    Private Sub picture1MEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Label4.Visible = True : Label5.Visible = True : TextBox1.Visible = True
        TextBox2.Visible = True
        ' The cell index in picture1 gives the pixel position. Example: ncol=8, index 19 gives
        ' x=3, y=2.
        index = Array.IndexOf(picture1, sender)
        xcur = index Mod ncol : ycur = index \ ncol
        TextBox1.Text = xcur.ToString()
        TextBox2.Text = ycur.ToString()
        If resimb = 8 And clik > 0 Then
            ' Distance from the start point. Example: start (0,0) and cursor (3,4) give R=5. It is
            ' shown only in mode 8 after a first click.
            r = Math.Sqrt((xn - xcur) ^ 2 + (yn - ycur) ^ 2) 'находится расстояние между текущим и исходным
            Label6.Visible = True : Label6.Text = "R=" + Str(r)
        Else

            Label6.Visible = False
        End If
        If resimb > 0 And resimb < 3 Then 'если режимы линия по стобцу
            ' The column cells are xn, xn+ncol, and so on up to the last row. Example: ncol=8,
            ' nstr=8, xcur=3 gives cells 3 to 59 in steps of 8.
            xn = xcur : xk = (nstr - 1) * ncol + xn
            For l = xn To xk Step ncol 'то циклически подкрашиваются граничные ячейки
                ' Only blue becomes cyan and red becomes magenta. picture1MLeave reverses exactly
                ' these pairs, so any other highlight colour would never be restored.
                If picture1(l).BackColor = Color.FromArgb(Col_blue) Then picture1(l).BackColor = Color.FromArgb(Col_cyan)
                If picture1(l).BackColor = Color.FromArgb(Col_red) Then picture1(l).BackColor = Color.FromArgb(Col_magenta)
            Next l
            Exit Sub
        End If
        If resimb > 2 And resimb < 5 Then 'если режимы линия по строке
            yn = ycur * ncol : yk = yn + ncol - 1
            For l = yn To yk      'то циклически подкрашиваются граничные ячейки
                If picture1(l).BackColor = Color.FromArgb(Col_blue) Then picture1(l).BackColor = Color.FromArgb(Col_cyan)
                If picture1(l).BackColor = Color.FromArgb(Col_red) Then picture1(l).BackColor = Color.FromArgb(Col_magenta)
            Next l
            Exit Sub
        End If
        ' With neither Shift nor Ctrl held, a stroke that changed pixels (penlast=1) is closed and
        ' saved to history once.
        If Not My.Computer.Keyboard.ShiftKeyDown Then
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                If penlast = 1 Then
                    penlast = 0
                    Call savehist(cb, sb, hp)
                End If
            End If
        End If
        If My.Computer.Keyboard.ShiftKeyDown Then 'если нажата клавиша Shift проверяется
            'если нет клавиши Shift проверяется нажата ли Сtrl
            penlast = 1
            ' Shift over a cell that is already set exits here, so its bit is never added twice.
            If clr(index) Then Exit Sub
            ' A yellow or red cell turns red, and any other cell turns blue. Ctrl restores the
            ' colour kept in oldcolor.
            If picture1(index).BackColor = Color.FromArgb(Col_yellow) Or picture1(index).BackColor = Color.FromArgb(Col_red) Then
                picture1(index).BackColor = Color.FromArgb(Col_red)
                'если да то фон элемента управления picture1 изменяется 
            Else : picture1(index).BackColor = Color.FromArgb(Col_blue) : End If
            clr(index) = True 'и устанавливается переменная clr в True
            nosavesimb = 1 : nosave = 1 'устанавливаются клавиши блокировки
        ElseIf My.Computer.Keyboard.CtrlKeyDown Then
            penlast = 1
            ' Ctrl over a cell that is already clear exits here, so its bit is never subtracted
            ' twice.
            If Not clr(index) Then Exit Sub
            picture1(index).BackColor = Color.FromArgb(oldcolor(index)) : clr(index) = False
            nosavesimb = 1 : nosave = 1
        Else : Exit Sub : End If
        ' Layouts 0 and 1 are labelled "вертикальная". Each byte holds eight rows of one column,
        ' at byte j*ncol+xcur, bit ycur Mod 8. Example: ncol=8, xcur=3, ycur=10 gives j=1, byte
        ' 11, bit 2, or bit 5 when razv=1.
        If razv < 2 Then 'если горизонтальное преобр-е
            j = ycur \ 8 'то определяется номер строки в строчной строке - j
            nb1 = j * ncol + xcur 'и изменяется номер байта-nb
            n = ycur Mod 8 : nb = simb * cb + nb1 'определяется и находится номер бита - n, номер байта -nb
            If razv = 1 Then n = 7 - n
            If clr(index) Then 'если новый цвет -красный, то  значение бита, по номеру n в массиве fnt, увеличивается на 2^n
                ' Bits are added arithmetically, not with Or, so this relies on the clr guards
                ' above: a bit is only added while its cell was clear and only subtracted while it
                ' was set. A second add or subtract would carry into neighbouring bits.
                fnt(nb) = fnt(nb) + 2 ^ n
            Else : fnt(nb) = fnt(nb) - 2 ^ n : End If 'значение бита,по номеру n в массиве fnt,уменьшается на 2^n 
        Else 'иначе
            ' Layouts 2 and 3 are labelled "горизонтальная". Each byte holds eight columns of one
            ' row. Example: ncol=16, xcur=10, ycur=3 gives byte 3*2+1=7, bit 2, or bit 5 when
            ' razv=2.
            j = xcur \ 8 'то определяется номер строки в строчной строке - j 
            nb1 = ycur * (ncol \ 8) + j 'и изменяется номер байта-nb
            n = xcur Mod 8 : nb = simb * cb + nb1 'определяется и находится номер бита - n, номер байта -nb
            If razv = 2 Then n = 7 - n
            If clr(index) Then 'если новый цвет -красный, то  значение бита, по номеру n в массиве fnt, увеличивается на 2^n
                fnt(nb) = fnt(nb) + 2 ^ n
            Else : fnt(nb) = fnt(nb) - 2 ^ n : End If 'значение бита,по номеру n в массиве fnt,уменьшается на 2^n 
        End If
        ' After an edit the glyph is marked non-empty, over the same unlabelled range 127..191 as
        ' after loading.
        If nosavesimb = 1 Then 'если nosavesimb=1, то меняется текущий символ на знакогенераторе картинка если были точки, 
            text1(simb).ForeColor = Color.Black
            text1(simb).Font = New Font("Arial", 12, FontStyle.Bold)
            If simb > 126 And simb < 192 Then
                text1(simb).Text = Chr(149) : End If
            If simb < 32 Then
                text1(simb).Text = Chr(149)
            End If
            fntsimb(simb) = True : nosave = 1
        End If
    End Sub
    'обработка события MOUSE_LEAVE (курсор выходит за пределы элемента управления)
    Private Sub picture1MLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If resimb > 0 And resimb < 3 Then 'если режимы линия по стобцу
            xn = xcur : xk = (nstr - 1) * ncol + xn
            For l = xn To xk Step ncol 'то циклически восстанавливаются цвета первоначальные
                If picture1(l).BackColor = Color.FromArgb(Col_cyan) Then picture1(l).BackColor = Color.FromArgb(Col_blue)
                If picture1(l).BackColor = Color.FromArgb(Col_magenta) Then picture1(l).BackColor = Color.FromArgb(Col_red)
            Next l
            Exit Sub
        End If
        If resimb > 2 And resimb < 5 Then 'если режимы линия по строке
            yn = ycur * ncol : yk = yn + ncol - 1
            For l = yn To yk      'то циклически восстанавливаются цвета первоначальные
                If picture1(l).BackColor = Color.FromArgb(Col_cyan) Then picture1(l).BackColor = Color.FromArgb(Col_blue)
                If picture1(l).BackColor = Color.FromArgb(Col_magenta) Then picture1(l).BackColor = Color.FromArgb(Col_red)
            Next l
            Exit Sub
        End If
    End Sub
End Class
