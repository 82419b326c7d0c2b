''' <summary>
''' Form71's 前半6問 印刷: problems 1 to 6 with their working.
''' </summary>
Public Class Form73
    Inherits MondaiInsatu

    Private Sub Form73_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Insatu(Form71, 1, 2, 3, 4, 5, 6)
    End Sub
End Class
