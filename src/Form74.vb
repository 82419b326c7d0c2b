''' <summary>
''' Form71's 後半4問 印刷: problems 7 to 10 with their working.
''' </summary>
Public Class Form74
    Inherits MondaiInsatu

    Private Sub Form74_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Insatu(Form71, 7, 8, 9, 10)
    End Sub
End Class
