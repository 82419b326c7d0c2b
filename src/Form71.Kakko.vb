' Helpers measure text in Shift_JIS bytes and cut strings by characters; Kakko and Gkakko render
' "{" with fntc into a white 30x60 bitmap, then stretch it to height bai at (xx-10, yy-13),
' drawing on g3 and g respectively.
Partial Public Class Form71
#Region "関数定義"
    ''' <summary>
    ''' Full-width characters count two bytes each, so "aあ" gives 3.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function
    Public Shared Function SRight(ByVal stTarget As String,
ByVal iLength As Integer) As String
        ' Counts characters, not bytes; an iLength over the length returns the whole string.
        If iLength <= stTarget.Length Then
            Return stTarget.Substring(stTarget.Length - iLength)
        Else
            Return stTarget
        End If

    End Function

   Public Shared Function SLeft(stTarget As String,
   iLength As Integer) As String

        If iLength <= stTarget.Length Then
            Return stTarget.Substring(0, iLength)
        Else
            Return stTarget
        End If

    End Function
#End Region

    Public Sub Kakko(xx As Integer, yy As Integer, bai As Integer)

        Dim bmp1 As New Bitmap(30, 60)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        g1.FillRectangle(Brushes.White, 0, 0, 30, 60)
        g1.DrawString("{", fntc, Brushes.Black, 0, 0)
        ' Height bai scales the 60-pixel bitmap vertically, so bai 120 doubles the brace while
        ' width stays 30.
        g3.DrawImage(bmp1, xx - 10, yy - 13, 30, bai)


        g1.Dispose()
        bmp1.Dispose()
    End Sub

    Public Sub Gkakko(xx As Integer, yy As Integer, bai As Integer)

        Dim bmp1 As New Bitmap(30, 60)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        g1.FillRectangle(Brushes.White, 0, 0, 30, 60)
        g1.DrawString("{", fntc, Brushes.Black, 0, 0)
        g.DrawImage(bmp1, xx - 10, yy - 13, 30, bai)


        g1.Dispose()
        bmp1.Dispose()
    End Sub


End Class
