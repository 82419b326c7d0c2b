''' <summary>
''' Form11's 前半6問 印刷: problems 1 to 6 with their working.
''' </summary>
Public Class Form13
    Inherits MondaiInsatu

    Private Sub Form13_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Insatu(Form11, 1, 2, 3, 4, 5, 6)
    End Sub
End Class
