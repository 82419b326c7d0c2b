''' <summary>
''' The print sheet of a quiz form (Form11, Form31, Form51, Form61, Form71). Its sheets FormX2 (10問),
''' FormX3 (前半6問), FormX4 (後半4問), FormX6 (選択6問) and FormX7 (選択4問) each name their quiz form
''' and problems in their Load. The quiz form has copied its set into its public mondai, monkotas,
''' moniti and monstkota before it opens the sheet.
''' </summary>
Public MustInherit Class MondaiInsatu
    Inherits InsatuBase

    ''' <summary>
    ''' Draws the sheet of quiz form f, its arrays read late bound as the quiz forms share no type and
    ''' its option controls found by name, with the problems bangou: numbers 1 to 10 of its set in
    ''' sheet order, an empty one skipped. The title, name box and type weight come from f's options. Problems are numbered (１), (２)… with odd ones
    ''' on the left and even ones on the right; the answer half is 1040 px lower. Ten problems leave
    ''' no room for working, so each is followed by its answer; fewer are followed by their working.
    ''' </summary>
    Protected Sub Insatu(ByVal f As Object, ByVal ParamArray bangou() As String)
        Dim k, n, x, y As Integer
        Dim gyou As String
        Dim xx As Integer = 1040
        Dim ban As New List(Of Integer)
        For Each b As String In bangou
            If b <> "" Then ban.Add(CInt(b))
        Next
        Array.Copy(CType(f.mondai, String()), mondai, 101)
        Array.Copy(CType(f.monkotas, String()), monkotas, 101)
        Array.Copy(CType(f.moniti, Integer()), moniti, 101)
        Array.Copy(CType(f.monstkota, String()), monstkota, 101)

        Dim c As Func(Of String, Object) = Function(namae) CType(f, Form).Controls.Find(namae, True)(0)
        Midasi(c("RadioButton1").Checked, c("RadioButton40").Checked, c("TextBox1").Text, c("TextBox2").Text, c("RadioButton3").Checked)
        gyou2(0, 90, mondai(0), 30)
        gyou2(0, 90 + xx, mondai(0), 30)
        For k = 1 To ban.Count
            n = ban(k - 1)
            ' Rows of two, 250 px apart with room for three working lines, 160 px apart for ten.
            x = 650 * ((k - 1) Mod 2)
            y = 150 + If(ban.Count > 6, 160, 250) * ((k - 1) \ 2)
            gyou = "(" + StrConv(k.ToString, VbStrConv.Wide, 0) + ")  " + mondai(n)
            gyou2(x, y, gyou, 30)
            gyou2(x, y + xx, gyou, 35)
            If ban.Count > 6 Then
                gyou2(x + 70, y + xx + 50, monkotas(n), 35)
            Else
                Tokikata(x, y + xx, n)
            End If
        Next
        PictureBox1.Image = img
    End Sub

    ''' <summary>
    ''' Draws the working lines of problem n, monstkota(n), monstkota(n + 10) and monstkota(n + 20),
    ''' 50 px apart under its line at (x, y); an empty one is skipped. A calculation set (moniti(1) =
    ''' 1) gets "="-prefixed lines indented 70 px; an equation set gets lines indented 350 px and
    ''' shifted so that each "=" stands under the first line's, as Form94 draws them.
    ''' </summary>
    Private Sub Tokikata(ByVal x As Integer, ByVal y As Integer, ByVal n As Integer)
        Dim intx, hosuu, j As Integer
        Dim st() As String = {monstkota(n), monstkota(n + 10), monstkota(n + 20)}
        For j = 0 To 2
            If Not st(j) = "" Then
                If moniti(1) = 1 Then
                    gyou2(x + 70, y + 50 * (j + 1), "=" + st(j), 35)
                Else
                    hosuu = GyouIti(x + 350, y, st(j), 35)
                    If j = 0 Then intx = hosuu
                    gyou2(x + 350 + intx - hosuu, y + 50 * (j + 1), st(j), 35)
                End If
            End If
        Next
    End Sub

End Class
