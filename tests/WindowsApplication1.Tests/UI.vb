Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs every test on one window thread, as the program runs, and answers the modal windows that
''' the program opens, in the order the test queued the answers. A window with no answer queued gets
''' its last button pressed and fails the test, so that no test waits on a person.
''' </summary>
Public Module UI
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "fnt-tests")
    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private ReadOnly unexpected As New List(Of String)
    Private host As Form
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents ticker As System.Windows.Forms.Timer

    Public ReadOnly Property Main As Form1
        Get
            Return My.MyProject.Forms.Form1
        End Get
    End Property

    Public Sub Run(ByVal body As Action)
        If host Is Nothing Then
            Directory.CreateDirectory(Folder)
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    host = New Form()
                                    Dim handle As IntPtr = host.Handle
                                    ticker = New System.Windows.Forms.Timer() With {.Interval = 40}
                                    ticker.Start()
                                    ready.Set()
                                    Application.Run()
                                End Sub)
            t.IsBackground = True
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            ready.WaitOne()
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                              host.Invoke(New Action(AddressOf Application.ExitThread))
                                                              t.Join()
                                                          End Sub
        End If
        Dim err As Exception = Nothing
        host.Invoke(New Action(Sub()
                                   answers.Clear()
                                   Messages.Clear()
                                   unexpected.Clear()
                                   Try
                                       body()
                                   Catch ex As Exception
                                       err = ex
                                   End Try
                                   If err Is Nothing AndAlso answers.Count > 0 Then err = New Exception(answers.Count & " answers not used")
                                   If err Is Nothing AndAlso unexpected.Count > 0 Then err = New Exception("Not answered: " & unexpected(0))
                               End Sub))
        If err IsNot Nothing Then Throw New Exception("Windows: " & String.Join(" | ", Messages), err)
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ticker.Tick
        answered.RemoveWhere(Function(f) f.IsDisposed)
        Dim top = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f))
        If top Is Nothing Then Exit Sub
        answered.Add(top)
        ' A dialog that is hidden and shown again (Form2) is a new window to answer.
        Dim gone As EventHandler = Nothing
        gone = Sub(s, a)
                   answered.Remove(top)
                   RemoveHandler top.VisibleChanged, gone
               End Sub
        AddHandler top.VisibleChanged, gone
        Dim text = top.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Messages.Add(If(text Is Nothing, top.Text, CStr(text.GetValue(top))))
        If answers.Count = 0 Then
            unexpected.Add(Messages.Last())
            Press(top, Nothing)
        Else
            ' The answer runs after this tick, so that the windows it opens are answered too.
            Dim how = answers.Dequeue()
            top.BeginInvoke(New Action(Sub() how(top)))
        End If
    End Sub

    Public Sub Answer(ByVal how As Action(Of Form))
        answers.Enqueue(how)
    End Sub

    Public Sub Reply(ByVal result As DialogResult)
        Answer(Sub(f) Press(f, result.ToString()))
    End Sub

    ''' <summary>Presses the button of a message box that reads as the answer, or its last button.</summary>
    Private Sub Press(ByVal box As Form, ByVal answer As String)
        Dim buttons = TryCast(box.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(box), Button())
        If buttons Is Nothing Then
            box.DialogResult = If(answer Is Nothing, DialogResult.Cancel, CType([Enum].Parse(GetType(DialogResult), answer), DialogResult))
            Exit Sub
        End If
        Dim shown = buttons.Where(Function(button) button IsNot Nothing).ToList()
        Dim chosen = shown.FirstOrDefault(Function(button) button.Text.Replace("&", "") = answer)
        If chosen Is Nothing Then
            If answer IsNot Nothing Then unexpected.Add("no " & answer & " for: " & Messages.Last())
            chosen = shown.Last()
        End If
        box.BeginInvoke(New Action(AddressOf chosen.PerformClick))
    End Sub

    ''' <summary>Answers a file dialog of the program with a path, as if typed and confirmed.</summary>
    Public Sub UseFile(ByVal dialog As FileDialog, ByVal file As String)
        Answer(Sub(f) ChooseFile(dialog, file))
    End Sub

    Public Sub ChooseFile(ByVal dialog As FileDialog, ByVal file As String)
        Dim box = DirectCast(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), ComboBox)
        box.Text = file
        GetType(FileDialog).GetMethod("OnClickOpenSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>Answers Form2 with a cell size such as "8 x 8", a layout 0..3 and the polarity.</summary>
    Public Sub Format(ByVal size As String, ByVal layout As Integer, ByVal negative As Boolean, Optional ByVal charset As String = "Полный")
        Answer(Sub(f)
                   Dim d = DirectCast(f, Form2)
                   d.ComboBox1.Text = size
                   d.ComboBox2.Text = charset
                   d.CheckBox2.Checked = negative
                   Dim radio = {d.RadioButton1, d.RadioButton2, d.RadioButton3, d.RadioButton4}(layout)
                   radio.Checked = True
                   Click(d.Button1)
               End Sub)
    End Sub

    Public Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {If(TypeOf c Is PictureBox, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0), EventArgs.Empty)})
    End Sub

    Public Sub Raise(ByVal c As Control, ByVal name As String)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Makes a new font through Button1 and Form2, as a user does.</summary>
    Public Sub NewFont(ByVal size As String, ByVal layout As Integer, Optional ByVal negative As Boolean = False)
        If Not Main.Visible Then Main.Show()
        nosave = 0
        Format(size, layout, negative)
        Click(Main.Button1)
    End Sub

    ''' <summary>Moves the pointer onto the grid cell (column, row) and clicks it, as the mouse does.</summary>
    Public Sub Pixel(ByVal column As Integer, ByVal row As Integer)
        Dim cell = Main.picture1(row * ncol + column)
        Raise(cell, "OnMouseEnter")
        Click(cell)
        Raise(cell, "OnMouseLeave")
    End Sub

    ''' <summary>Presses or releases a key on the display, as xdotool does, e.g. "keydown shift".</summary>
    Public Sub Key(ByVal action As String)
        Process.Start("xdotool", action).WaitForExit()
        Application.DoEvents()
    End Sub

    Public Function Glyph(ByVal code As Integer) As Byte()
        Return fnt.Skip(code * cb).Take(cb).ToArray()
    End Function

    Public Function Bytes(ByVal code As Integer) As Integer()
        Return Glyph(code).Select(Function(v) CInt(v)).ToArray()
    End Function

    Public Function Temp(ByVal name As String) As String
        Dim file = Path.Combine(Folder, name)
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Return file
    End Function
End Module
