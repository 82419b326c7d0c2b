''' <summary>
''' Each of the ten picture boxes reopens Form11 and then calls the Form11 method whose number
''' matches its own, so picture box N always ends with MonN applied. All handlers share Form11's
''' default instance and repeat the same close, show, call order.
''' </summary>
Public Class Form15
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        ' If Form11 was open, Close disposes it, so the next reference to the default instance
        ' creates a new form; Show and the Mon call then act on that new form.
        Form11.Close()
        Form11.Show()
        ' Mon1 runs only after Show, so it acts on a form that is already visible.
        Form11.Mon1()
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        Form11.Close()
        Form11.Show()
        Form11.Mon2()
    End Sub

    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click
        Form11.Close()
        Form11.Show()
        Form11.Mon3()
    End Sub

    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        Form11.Close()
        Form11.Show()
        Form11.mon4()
    End Sub

    Private Sub PictureBox5_Click(sender As Object, e As EventArgs) Handles PictureBox5.Click
        Form11.Close()
        Form11.Show()
        Form11.Mon5()
    End Sub

    Private Sub PictureBox6_Click(sender As Object, e As EventArgs) Handles PictureBox6.Click
        Form11.Close()
        Form11.Show()
        Form11.Mon6()
    End Sub

    Private Sub PictureBox7_Click(sender As Object, e As EventArgs) Handles PictureBox7.Click
        Form11.Close()
        Form11.Show()
        Form11.Mon7()
    End Sub

    Private Sub PictureBox8_Click(sender As Object, e As EventArgs) Handles PictureBox8.Click
        Form11.Close()
        Form11.Show()
        Form11.Mon8()
    End Sub

    Private Sub PictureBox9_Click(sender As Object, e As EventArgs) Handles PictureBox9.Click
        Form11.Close()
        Form11.Show()
        Form11.Mon9()
    End Sub

    Private Sub PictureBox10_Click(sender As Object, e As EventArgs) Handles PictureBox10.Click
        Form11.Close()
        Form11.Show()
        ' Picture box 10 follows the same order, ending with Mon10.
        Form11.Mon10()
    End Sub
End Class
