''' <summary>
''' Form31's 10問 印刷: problems 1 to 10, each followed by its answer on the answer half.
''' </summary>
Public Class Form32
    Inherits MondaiInsatu

    Private Sub Form32_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Insatu(Form31, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10)
    End Sub
End Class
