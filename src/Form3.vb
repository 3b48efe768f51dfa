''' <summary>
''' Lets the user pick one of four layouts: when the form is shown, the radio button for razv is
''' checked. Button1 stores the checked button's index in newrazv and its caption in razvert, and
''' Button2 sets newrazv back to razv, so a cancelled dialog leaves nothing pending.
''' </summary>
Public Class Form3

    Private Sub Form3_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If razv = 0 Then RadioButton1.Checked = True
        If razv = 1 Then RadioButton2.Checked = True
        If razv = 2 Then RadioButton3.Checked = True
        If razv = 3 Then RadioButton4.Checked = True
    End Sub

    ''' <summary>
    ''' The chosen layout goes to newrazv and its caption to razvert.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' On a single-line If, both statements after Then run only when that button is checked.
        If RadioButton1.Checked Then newrazv = 0 : razvert = RadioButton1.Text
        If RadioButton2.Checked Then newrazv = 1 : razvert = RadioButton2.Text
        If RadioButton3.Checked Then newrazv = 2 : razvert = RadioButton3.Text
        If RadioButton4.Checked Then newrazv = 3 : razvert = RadioButton4.Text
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        newrazv = razv
        Me.Close()
    End Sub
End Class
