''' <summary>
''' Form61's 前半6問 印刷: problems 1 to 6 with their working.
''' </summary>
Public Class Form63
    Inherits MondaiInsatu

    Private Sub Form63_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Insatu(Form61, 1, 2, 3, 4, 5, 6)
    End Sub
End Class
