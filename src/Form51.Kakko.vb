' Measures strings in Shift_JIS bytes, cuts them from the left or right without failing when the
' requested length exceeds the string, and draws a "{" glyph onto a white 30×60 bitmap before
' stretching that bitmap onto a graphics surface at a given point.
Partial Public Class Form51
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        ' Shift_JIS counts ASCII as one byte and full-width characters as two, so "aあ" gives 3.
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function

    Public Shared Function SRight(ByVal stTarget As String, _
                                  ByVal iLength As Integer) As String
        If iLength <= stTarget.Length Then
            ' SRight("abc", 2) gives "bc", and SRight("abc", 5) returns "abc" unchanged.
            Return stTarget.Substring(stTarget.Length - iLength)
        Else
            Return stTarget
        End If
    End Function

    Public Shared Function SLeft(ByVal stTarget As String, _
                                 ByVal iLength As Integer) As String
        If iLength <= stTarget.Length Then
            Return stTarget.Substring(0, iLength)
        Else
            Return stTarget
        End If
    End Function

    Sub Kakko(ByVal xx As Integer, ByVal yy As Integer, ByVal bai As Integer)
        Dim bmp1 As Bitmap = New Bitmap(30, 60)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        g1.FillRectangle(Brushes.White, 0, 0, 30, 60)
        g1.DrawString("{", fntc, Brushes.Black, 0, 0)
        ' The image is placed 10 pixels left of and 13 pixels above (xx, yy), and bai sets its
        ' drawn height.
        g3.DrawImage(bmp1, xx - 10, yy - 13, 30, bai)
        g1.Dispose()
        bmp1.Dispose()
    End Sub

    Sub Gkakko(ByVal xx As Integer, ByVal yy As Integer, ByVal bai As Integer)
        Dim bmp1 As Bitmap = New Bitmap(30, 60)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        g1.FillRectangle(Brushes.White, 0, 0, 30, 60)
        g1.DrawString("{", fntc, Brushes.Black, 0, 0)
        ' This works the same way as Kakko, except that it draws onto g instead of g3.
        g.DrawImage(bmp1, xx - 10, yy - 13, 30, bai)
        g1.Dispose()
        bmp1.Dispose()
    End Sub
End Class
