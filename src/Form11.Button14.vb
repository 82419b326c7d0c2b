' Checks four optional text boxes for whole numbers from 1 to 10, stopping at the first bad one,
' then copies four source arrays into their counterparts and reopens Form17.
Partial Public Class Form11
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim n As Integer
        ' An empty box skips the check, so blank entries pass.
        If Not TextBox3.Text = "" Then
            ' Text that is not a whole number, such as "3.5", is refused like a number out of range.
            If Not Integer.TryParse(TextBox3.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        End If
        If Not TextBox4.Text = "" Then
            If Not Integer.TryParse(TextBox4.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
        End If

        If Not TextBox5.Text = "" Then
            If Not Integer.TryParse(TextBox5.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox5.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If
        End If
        If Not TextBox6.Text = "" Then
            If Not Integer.TryParse(TextBox6.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox6.Text = ""
                TextBox6.Focus()
                Exit Sub
            End If
        End If

        ' Bounds are inclusive, so 11 elements are copied here and 101 below.
        For i = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next
        For k = 0 To 100
            monstkota(k) = stkota(k)
        Next

        ' Closing first disposes the default instance, so Show builds a fresh Form17.
        Form17.Close()
        Form17.Show()
    End Sub
End Class
