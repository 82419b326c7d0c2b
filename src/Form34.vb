''' <summary>
''' Form31's 後半4問 印刷: problems 7 to 10 with their working.
''' </summary>
Public Class Form34
    Inherits MondaiInsatu

    Private Sub Form34_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Insatu(Form31, 7, 8, 9, 10)
    End Sub
End Class
