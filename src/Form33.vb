''' <summary>
''' Form31's 前半6問 印刷: problems 1 to 6 with their working.
''' </summary>
Public Class Form33
    Inherits MondaiInsatu

    Private Sub Form33_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Insatu(Form31, 1, 2, 3, 4, 5, 6)
    End Sub
End Class
