Public Class Form4

    ''' <summary>
    ''' Of the cell formats that Form2 lists, only those at least as wide and as high as the current
    ''' one are offered, because resizeg and resizev can only repeat columns and rows.
    ''' </summary>
    Private Sub Form4_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        ComboBox1.Items.Clear()
        For Each size As String In Form2.ComboBox1.Items
            Dim w As Integer = Val(size), h As Integer = Val(Mid(size, InStr(size, "x") + 1))
            If w >= ncol And h >= nstr And w * h > ncol * nstr Then ComboBox1.Items.Add(size)
        Next
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ComboBox1.SelectedIndex < 0 Then
            tip = "end"
        Else
            ncolout = Val(ComboBox1.Text)
            nstrout = Val(Mid(ComboBox1.Text, InStr(ComboBox1.Text, "x") + 1))
            cbout = ncolout * nstrout / 8
            tip = "resize"
        End If
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        tip = "end"
        Me.Close()
    End Sub
End Class
