''' <summary>
''' Form31's 選択6問 印刷: the problems numbered in its TextBox3 to TextBox8, with their working.
''' </summary>
Public Class Form36
    Inherits MondaiInsatu

    Private Sub Form36_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With Form31
            Insatu(Form31, .TextBox3.Text, .TextBox4.Text, .TextBox5.Text, .TextBox6.Text, .TextBox7.Text, .TextBox8.Text)
        End With
    End Sub
End Class
