''' <summary>
''' The start menu: each button opens its quiz form.
''' </summary>
Public Class Form1
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Form61.Show()
    End Sub
End Class
