Public Class Form2

    ''' <summary>
    ''' The character set is asked only when the parameters of a loaded file are entered by hand.
    ''' </summary>
    Private Sub Form2_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Label3.Visible = (tip = "load")
        ComboBox2.Visible = (tip = "load")
    End Sub

    ''' <summary>
    ''' Sets the format of the font: size from the "ncol x nstr" text, layout and polarity.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ncol = Val(ComboBox1.Text)
        nstr = Val(Mid(ComboBox1.Text, InStr(ComboBox1.Text, "x") + 1))
        cb = ncol * nstr / 8
        If RadioButton1.Checked Then newrazv = 0
        If RadioButton2.Checked Then newrazv = 1
        If RadioButton3.Checked Then newrazv = 2
        If RadioButton4.Checked Then newrazv = 3
        pos = Not CheckBox2.Checked
        If tip = "load" Then tipZG = ComboBox2.Text
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        tip = "end"
        Me.Close()
    End Sub
End Class
