''' <summary>
''' Form51's 後半4問 印刷: problems 7 to 10 with their working.
''' </summary>
Public Class Form54
    Inherits MondaiInsatu

    Private Sub Form54_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Insatu(Form51, 7, 8, 9, 10)
    End Sub
End Class
