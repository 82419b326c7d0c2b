' Draws a brace glyph into a temporary 30×60 white bitmap and stretches it onto a shared drawing
' surface at a given height, and provides shared helpers that measure Shift_JIS byte length and
' clip strings from either end.
Partial Public Class Form11
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        ' Counts encoded bytes rather than characters, so a full-width character counts as two and
        ' ASCII as one.
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function
    Public Shared Function SRight(ByVal stTarget As String, ByVal iLength As Integer) As String
        If iLength <= stTarget.Length Then
            ' For example, SRight("abcde", 2) starts at index 3 and returns "de"; a length beyond
            ' the string returns it whole.
            Return stTarget.Substring(stTarget.Length - iLength)
        Else
            Return stTarget
        End If
    End Function
    Public Shared Function SLeft(ByVal stTarget As String, ByVal iLength As Integer) As String
        If iLength <= stTarget.Length Then
            Return stTarget.Substring(0, iLength)
        Else
            Return stTarget
        End If
    End Function

    Sub Kakko(xx As Integer, yy As Integer, bai As Integer)
        Dim bmp1 As New Bitmap(30, 60)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        g1.FillRectangle(Brushes.White, 0, 0, 30, 60)
        g1.DrawString("{", fntc, Brushes.Black, 0, 0)
        ' The 60-pixel-tall bitmap is stretched to height bai, so bai = 120 doubles the brace
        ' vertically.
        g3.DrawImage(bmp1, xx - 10, yy - 13, 30, bai)
        g1.Dispose()
        bmp1.Dispose()
    End Sub
    Sub Gkakko(xx As Integer, yy As Integer, bai As Integer)
        Dim bmp1 As New Bitmap(30, 60)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        g1.FillRectangle(Brushes.White, 0, 0, 30, 60)
        g1.DrawString("{", fntc, Brushes.Black, 0, 0)
        ' Same as Kakko, but draws onto g instead of g3.
        g.DrawImage(bmp1, xx - 10, yy - 13, 30, bai)
        g1.Dispose()
        bmp1.Dispose()
    End Sub

End Class
