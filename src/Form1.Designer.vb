<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Location = New System.Drawing.Point(10, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(124, 32)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Новый шрифт"
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Location = New System.Drawing.Point(140, 8)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(124, 32)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Открыть файл"
        '
        'Button23
        '
        Me.Button23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button23.UseVisualStyleBackColor = True
        Me.Button23.Location = New System.Drawing.Point(270, 8)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(124, 32)
        Me.Button23.TabIndex = 2
        Me.Button23.Text = "Сохранить"
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Location = New System.Drawing.Point(400, 8)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(124, 32)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "Обновить модель"
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Location = New System.Drawing.Point(530, 8)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(124, 32)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Увеличить шрифт"
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Location = New System.Drawing.Point(660, 8)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(124, 32)
        Me.Button5.TabIndex = 5
        Me.Button5.Text = "Развертка"
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Location = New System.Drawing.Point(790, 8)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(124, 32)
        Me.Button6.TabIndex = 6
        Me.Button6.Text = "Очистить шрифт"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(62, 16)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Набор:"
        '
        'ComboBox1
        '
        Me.ComboBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ComboBox1.Items.AddRange(New Object() {"Полный", "Сокращенный", "Кириллица", "Произвольный"})
        Me.ComboBox1.Location = New System.Drawing.Point(74, 48)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(120, 24)
        Me.ComboBox1.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(200, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 16)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Символы:"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(268, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(14, 16)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "с"
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(284, 48)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(40, 22)
        Me.TextBox3.TabIndex = 11
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(328, 52)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(22, 16)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "по"
        '
        'TextBox4
        '
        Me.TextBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(352, 48)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(40, 22)
        Me.TextBox4.TabIndex = 13
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(404, 52)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(62, 16)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Формат:"
        '
        'ComboBox2
        '
        Me.ComboBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ComboBox2.Items.AddRange(New Object() {"Data code", ".Db code", "Code", "Intel HEX"})
        Me.ComboBox2.Location = New System.Drawing.Point(468, 48)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(110, 24)
        Me.ComboBox2.TabIndex = 15
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(584, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(52, 16)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "Адрес:"
        '
        'TextBox5
        '
        Me.TextBox5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBox5.Text = "0"
        Me.TextBox5.Location = New System.Drawing.Point(638, 48)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(60, 22)
        Me.TextBox5.TabIndex = 17
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(708, 52)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 16)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "Число:"
        '
        'ComboBox3
        '
        Me.ComboBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ComboBox3.Items.AddRange(New Object() {"0xNN", "&hNN", "$NN", "#NN", "NNh"})
        Me.ComboBox3.Location = New System.Drawing.Point(766, 48)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(80, 24)
        Me.ComboBox3.TabIndex = 19
        '
        'CheckBox1
        '
        Me.CheckBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Location = New System.Drawing.Point(858, 50)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox1.TabIndex = 20
        Me.CheckBox1.Text = "Инверсия (негатив)"
        '
        'TextBox6
        '
        Me.TextBox6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(1000, 80)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(60, 22)
        Me.TextBox6.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(400, 20)
        Me.Label3.TabIndex = 22
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(10, 110)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(390, 460)
        Me.Panel1.TabIndex = 23
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.AutoScroll = True
        Me.Panel3.Location = New System.Drawing.Point(405, 110)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(420, 560)
        Me.Panel3.TabIndex = 24
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(17, 14)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(400, 20)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Рекомендуемая толщина штриха"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.TextBox1)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.TextBox2)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.Button11)
        Me.Panel4.Controls.Add(Me.Button12)
        Me.Panel4.Controls.Add(Me.Button13)
        Me.Panel4.Controls.Add(Me.Button14)
        Me.Panel4.Controls.Add(Me.Button15)
        Me.Panel4.Controls.Add(Me.Button16)
        Me.Panel4.Controls.Add(Me.Button17)
        Me.Panel4.Controls.Add(Me.Button18)
        Me.Panel4.Controls.Add(Me.Button7)
        Me.Panel4.Controls.Add(Me.Button8)
        Me.Panel4.Controls.Add(Me.Button9)
        Me.Panel4.Controls.Add(Me.Button10)
        Me.Panel4.Controls.Add(Me.Button19)
        Me.Panel4.Controls.Add(Me.Button20)
        Me.Panel4.Controls.Add(Me.Button21)
        Me.Panel4.Controls.Add(Me.Button22)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Location = New System.Drawing.Point(830, 110)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(235, 560)
        Me.Panel4.TabIndex = 26
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 16)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "X:"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Location = New System.Drawing.Point(32, 10)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(40, 22)
        Me.TextBox1.TabIndex = 28
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(84, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 16)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Y:"
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Location = New System.Drawing.Point(106, 10)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(40, 22)
        Me.TextBox2.TabIndex = 30
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(156, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 16)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "R="
        '
        'Button11
        '
        Me.Button11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Image = Global.WindowsApplication1.My.Resources.Resources.bigx
        Me.Button11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button11.Location = New System.Drawing.Point(10, 44)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(210, 34)
        Me.Button11.TabIndex = 32
        Me.Button11.Text = "Сдвиг влево от столбца"
        '
        'Button12
        '
        Me.Button12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button12.UseVisualStyleBackColor = True
        Me.Button12.Image = Global.WindowsApplication1.My.Resources.Resources.littx
        Me.Button12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button12.Location = New System.Drawing.Point(10, 82)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(210, 34)
        Me.Button12.TabIndex = 33
        Me.Button12.Text = "Сдвиг вправо от столбца"
        '
        'Button13
        '
        Me.Button13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button13.Image = Global.WindowsApplication1.My.Resources.Resources.bigy
        Me.Button13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button13.Location = New System.Drawing.Point(10, 120)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(210, 34)
        Me.Button13.TabIndex = 34
        Me.Button13.Text = "Сдвиг вверх от строки"
        '
        'Button14
        '
        Me.Button14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button14.UseVisualStyleBackColor = True
        Me.Button14.Image = Global.WindowsApplication1.My.Resources.Resources.litty
        Me.Button14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button14.Location = New System.Drawing.Point(10, 158)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(210, 34)
        Me.Button14.TabIndex = 35
        Me.Button14.Text = "Сдвиг вниз от строки"
        '
        'Button15
        '
        Me.Button15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button15.UseVisualStyleBackColor = True
        Me.Button15.Image = Global.WindowsApplication1.My.Resources.Resources.line
        Me.Button15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button15.Location = New System.Drawing.Point(10, 196)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(210, 34)
        Me.Button15.TabIndex = 36
        Me.Button15.Text = "Линия"
        '
        'Button16
        '
        Me.Button16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button16.UseVisualStyleBackColor = True
        Me.Button16.Image = Global.WindowsApplication1.My.Resources.Resources.line2
        Me.Button16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button16.Location = New System.Drawing.Point(10, 234)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(210, 34)
        Me.Button16.TabIndex = 37
        Me.Button16.Text = "Ломаная"
        '
        'Button17
        '
        Me.Button17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button17.UseVisualStyleBackColor = True
        Me.Button17.Image = Global.WindowsApplication1.My.Resources.Resources.circ
        Me.Button17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button17.Location = New System.Drawing.Point(10, 272)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(210, 34)
        Me.Button17.TabIndex = 38
        Me.Button17.Text = "Окружность"
        '
        'Button18
        '
        Me.Button18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button18.UseVisualStyleBackColor = True
        Me.Button18.Image = Global.WindowsApplication1.My.Resources.Resources.fill
        Me.Button18.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button18.Location = New System.Drawing.Point(10, 310)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(210, 34)
        Me.Button18.TabIndex = 39
        Me.Button18.Text = "Заливка"
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Location = New System.Drawing.Point(10, 370)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(70, 34)
        Me.Button7.TabIndex = 40
        Me.Button7.Text = "Влево"
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Location = New System.Drawing.Point(80, 350)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(70, 34)
        Me.Button8.TabIndex = 41
        Me.Button8.Text = "Вверх"
        '
        'Button9
        '
        Me.Button9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button9.Location = New System.Drawing.Point(150, 370)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(70, 34)
        Me.Button9.TabIndex = 42
        Me.Button9.Text = "Вправо"
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button10.UseVisualStyleBackColor = True
        Me.Button10.Location = New System.Drawing.Point(80, 390)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(70, 34)
        Me.Button10.TabIndex = 43
        Me.Button10.Text = "Вниз"
        '
        'Button19
        '
        Me.Button19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button19.UseVisualStyleBackColor = True
        Me.Button19.Location = New System.Drawing.Point(10, 440)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(210, 34)
        Me.Button19.TabIndex = 44
        Me.Button19.Text = "Зеркально отразить"
        '
        'Button20
        '
        Me.Button20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button20.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button20.UseVisualStyleBackColor = True
        Me.Button20.Location = New System.Drawing.Point(10, 480)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(102, 34)
        Me.Button20.TabIndex = 45
        Me.Button20.Text = "Отменить"
        '
        'Button21
        '
        Me.Button21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button21.UseVisualStyleBackColor = True
        Me.Button21.Location = New System.Drawing.Point(118, 480)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(102, 34)
        Me.Button21.TabIndex = 46
        Me.Button21.Text = "Повторить"
        '
        'Button22
        '
        Me.Button22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button22.UseVisualStyleBackColor = True
        Me.Button22.Location = New System.Drawing.Point(10, 520)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(210, 34)
        Me.Button22.TabIndex = 47
        Me.Button22.Text = "Очистить символ"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1075, 680)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button23)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Редактор растровых шрифтов"
        Me.ComboBox2.SelectedIndex = 0
        Me.ComboBox3.SelectedIndex = 0
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
End Class
