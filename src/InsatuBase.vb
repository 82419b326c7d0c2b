' Provides the shared drawing and output code for the quiz print sheets. A sheet first calls
' Midasi, which picks the bold or thin fonts into fonttype1 to fonttype4 and blanks the page. It
' then lays out question and answer text with the markup renderers: gyou2 draws a markup string
' onto the page through g, gyou23 runs the same layout onto the scratch surface g3, and GyouIti
' walks the same layout without drawing, to report where an "=" falls. All three consume the
' string from its front one character per loop turn, keep a pixel offset and a half-width count,
' and start a new 40-pixel line when either passes the limit set by su. Printing and the clipboard
' copy both take whatever image PictureBox1 holds, not img itself.
Imports System.Drawing.Printing
''' <summary>
''' What every print sheet shares: the page (1310 by 1940) drawn on img through g and shown in
''' PictureBox1, its fonts, the markup renderers gyou2, gyou23 and GyouIti, 印刷 (Button1) and the
''' copy to the clipboard on a click. Form94 and the quiz forms' sheets (MondaiInsatu) inherit it.
''' </summary>
Public MustInherit Class InsatuBase
    ''' <summary>
    ''' The size matches PictureBox1 (1310 by 1940). The sheet that is shown and printed is drawn on img
    ''' through g, not on this canvas.
    ''' </summary>
    'canvasはサイズが1310*1940! 
    Public canvas As Bitmap = New Bitmap(1310, 1940)
    'このImageオブジェクトに描画するためのGraphicsオブジェクトを取得
    Public gc As Graphics = Graphics.FromImage(canvas)
    ''' <summary>
    ''' Midasi clears all of this page and draws the question header near the top and the answer
    ''' header 1040 pixels lower, so the page has an upper question half and a lower answer half. It
    ''' is protected so derived sheets can draw on g directly, as gyou2, gkakko and Midasi do.
    ''' </summary>
    Protected img As Bitmap = New Bitmap(1310, 1940)
    Protected g As Graphics = Graphics.FromImage(img)
    ''' <summary>
    ''' These are private scratch surfaces. Within this class only g3 is drawn on, by kakko and
    ''' gyou23, so their output lands in the 300 by 600 img3 rather than in img, and drawing beyond
    ''' those bounds is clipped.
    ''' </summary>
    Dim img2 As Bitmap = New Bitmap(600, 600)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    Dim img3 As Bitmap = New Bitmap(300, 600)
    Dim g3 As Graphics = Graphics.FromImage(img3)
    Dim img4 As Bitmap = New Bitmap(600, 600)
    Dim g4 As Graphics = Graphics.FromImage(img4)
    Dim pic As Bitmap = New Bitmap(600, 600)
    Dim pg As Graphics = Graphics.FromImage(pic)
    Dim img5 As Bitmap = New Bitmap(1300, 600)
    Dim g5 As Graphics = Graphics.FromImage(img5)
    Private memoryImage As Bitmap
    ''' <summary>
    ''' These private fonts are used directly by the renderers, whichever set Midasi chose: the
    ''' italic 20-point face for $ spans and the 26-point face for kakko's and gkakko's braces.
    ''' </summary>
    Dim fntcm As New Font("Times New Roman", 23)
    Dim fnts As New Font("ＭＳ Ｐ明朝", 16)
    ''' <summary>
    ''' fnt, fntt, fntcc and fntTaitol1 form the thin set, and fntb, fnttb, fntccb and fntTaitol2
    ''' the bold set, that Midasi copies into fonttype1 to fonttype4. The √ sign of every &amp; span
    ''' uses fnt directly in both gyou2 and gyou23, and gyou23 draws the whole root body with fntcc
    ''' and fnt, so those parts stay thin even on a bold sheet.
    ''' </summary>
    Protected fnt As New Font("ＭＳ 明朝", 20)
    Protected fntb As New Font("ＭＳ 明朝", 20, FontStyle.Bold)
    Protected fntTaitol1 As New Font("ＭＳ 明朝", 40)
    Protected fntTaitol2 As New Font("ＭＳ 明朝", 40, FontStyle.Bold)
    Dim fntn As New Font("ＭＳ 明朝", 20, FontStyle.Italic)
    Dim fnti As New Font("ＭＳ 明朝", 20, FontStyle.Italic)
    Dim fntc As New Font("Times New Roman", 26)
    Protected fntcc As New Font("Times New Roman", 22, FontStyle.Italic)
    Protected fntccb As New Font("Times New Roman", 22, FontStyle.Bold Or FontStyle.Italic)
    Dim fntg As New Font("ＭＳ 明朝", 16)
    Dim fntgi As New Font("ＭＳ 明朝", 16, FontStyle.Italic)
    Dim fntge As New Font("Times New Roman", 16, FontStyle.Italic)
    Dim fnt1 As New Font("ＭＳ Ｐゴシック", 20)
    Protected fntt As New Font("ＭＳ Ｐゴシック", 12)
    Protected fnttb As New Font("ＭＳ Ｐゴシック", 12, FontStyle.Bold)
    Dim fnte As New Font("Times New Roman", 32, FontStyle.Italic)

    ''' <summary>
    ''' pen1b, one pixel wide and black, draws every fraction bar, root overbar and arc, and the
    ''' name box. It is protected so derived sheets can reuse it.
    ''' </summary>
    Protected pen1b As New Pen(Color.Black, 1)
    Dim pen2b As New Pen(Color.Black, 2)
    Dim pen3b As New Pen(Color.Black, 3)
    Dim pen4b As New Pen(Color.Black, 4)
    Dim hpen As New Pen(Color.Black, 1)
    Dim npen As New Pen(Color.Black, 1)
    Dim pen1r As New Pen(Color.Red, 1)

    Dim rnd As New Random()

    ''' <summary>
    ''' Each array is declared with upper bound 120, so indices 0 to 120 are valid. They are public,
    ''' so any form holding the sheet can fill them, in the same shape as the arrays Form91 fills.
    ''' </summary>
    Public moniti(120) As Integer
    Public monkotas(120) As String
    Public mondai(120) As String
    Public monstkota(120) As String
    Public monstkota0(120) As String
    Public monstkota1(120) As String
    Public monstkota2(120) As String
    Public monnum As Integer
    ''' <summary>
    ''' Midasi sets fonttype1 to fonttype4 from the bold or regular set before anything is
    ''' drawn. The drawing routines read them, so calling them earlier passes a null font to
    ''' DrawString, which throws.
    ''' </summary>
    Protected fonttype1 As Font
    ''' <summary>
    ''' The renderers use these in fixed roles: fonttype1 for body text, brackets and fraction
    ''' digits, fonttype2 for the small exponent digits 2, 3 and 4, fonttype3 for italic letters,
    ''' and fonttype4 for the titles Midasi draws.
    ''' </summary>
    Protected fonttype2 As Font
    Protected fonttype3 As Font
    Protected fonttype4 As Font
    ''' <summary>
    ''' Returns the byte length under Shift_JIS, where a half-width character takes one byte and a
    ''' full-width one two. The renderers compare it with the character count to choose a 14- or
    ''' 28-pixel advance. Example: "a" gives 1 and "あ" gives 2.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function

    ''' <summary>
    ''' Returns the last iLength characters, or the whole string when iLength is longer. Example:
    ''' sRight("12345", 2) gives "45" and sRight("ab", 5) gives "ab". A negative iLength puts the
    ''' start index past the end, so Substring throws ArgumentOutOfRangeException, and a Nothing
    ''' stTarget throws on .Length.
    ''' </summary>
    Public Shared Function sRight(ByVal stTarget As String, _
                         ByVal iLength As Integer) As String

        ' 指定された長さが、文字列の長さを超えている場合
        If iLength > stTarget.Length Then
            ' 文字列をそのまま返す
            Return stTarget
        Else
            ' 右から指定された長さだけ取り出して返す
            Return stTarget.Substring(stTarget.Length - iLength)
        End If
    End Function
    ''' <summary>
    ''' Returns the first iLength characters, or the whole string when iLength is longer. Example:
    ''' sLeft("12345", 2) gives "12". A negative iLength makes Substring throw
    ''' ArgumentOutOfRangeException, and a Nothing stTarget throws on .Length.
    ''' </summary>
    Public Shared Function sLeft(ByVal stTarget As String, _
                         ByVal iLength As Integer) As String

        ' 指定された長さが、文字列の長さを超えている場合
        If iLength > stTarget.Length Then
            ' 文字列をそのまま返す
            Return stTarget
        Else
            ' 左から指定された長さだけ取り出して返す
            Return stTarget.Substring(0, iLength)
        End If
    End Function

    ''' <summary>
    ''' Prints the sheet as one page. The printer dialog comes first, then page setup, and Print
    ''' runs only if both return OK, so cancelling either one prints nothing. The document and
    ''' dialogs are local, so each click starts again from the preset margins.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim pd As New PrintDocument()
        AddHandler pd.PrintPage, AddressOf pd_PrintPage

        Dim pdlg As New PrintDialog()
        ' Both dialogs share pd, so the chosen printer and the edited margins reach the same
        ' document that Print sends.
        pdlg.Document = pd

        Dim psdlg As New PageSetupDialog()
        psdlg.Document = pd
        ' Margins are in hundredths of an inch, so 150 gives 1.5 inches on every side. They are
        ' set before the dialog opens, so it shows them as its starting values, and they decide
        ' e.MarginBounds when the page prints.
        psdlg.PageSettings.Margins.Top = 150
        psdlg.PageSettings.Margins.Bottom = 150
        psdlg.PageSettings.Margins.Right = 150
        psdlg.PageSettings.Margins.Left = 150

        If pdlg.ShowDialog() = DialogResult.OK Then
            If psdlg.ShowDialog() = DialogResult.OK Then
                pd.Print()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stretches PictureBox1's image into the margin rectangle, so the 1310 by 1940 sheet is scaled
    ''' to the paper. It keeps its proportions only when that rectangle has the same ratio. If
    ''' PictureBox1.Image was never set, DrawImage receives Nothing and throws.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)

        Dim prtRct As Rectangle = e.MarginBounds
        e.Graphics.DrawImage(PictureBox1.Image, prtRct)

        ' Only one page is ever printed, because nothing further is queued.
        e.HasMorePages = False
    End Sub
    ''' <summary>
    ''' Renders a "{" into a 30 by 60 white tile, then stretches it onto g3 at 30 wide and bai tall,
    ''' 10 pixels left of and 13 above (xx, yy). Example: bai 120 covers y from yy - 13 to yy + 107.
    ''' The tile is opaque, so it blanks whatever lay under that rectangle.
    ''' </summary>
    Public Sub kakko(ByVal xx As Integer, ByVal yy As Integer, ByVal bai As Integer)
        Dim bmp1 As New Bitmap(30, 60)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        g1.FillRectangle(Brushes.White, 0, 0, 30, 60)
        g1.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(bmp1, xx - 10, yy - 13, 30, bai)
        g1.Dispose()
        bmp1.Dispose()
    End Sub
    Public Sub gkakko(ByVal xx As Integer, ByVal yy As Integer, ByVal bai As Integer)
        Dim bmp1 As New Bitmap(30, 60)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        g1.FillRectangle(Brushes.White, 0, 0, 30, 60)
        g1.DrawString("{", fntc, Brushes.Black, 0, 0)
        g.DrawImage(bmp1, xx - 10, yy - 13, 30, bai)
        g1.Dispose()
        bmp1.Dispose()
    End Sub
    ''' <summary>
    ''' Draws one markup string on the sheet through g, starting at (xx, yy) and wrapping as it
    ''' goes. The For bound is fixed from the starting length. Each turn handles the first character
    ''' of st and removes it at the bottom of the loop, while a span consumes its whole body in a
    ''' single turn. xp is the pen offset in pixels from xx, and s counts the width used on the
    ''' current line in half-width units: one for a narrow character, two for a wide one.
    ''' </summary>
    Public Sub gyou2(ByVal xx As Integer, ByVal yy As Integer, ByVal st As String, ByVal su As Integer)
        ' Left(st,1)と@を"と変更    su=行の制限長さ、小文字の半分で数える
        ' 1バイト文字かどうかの判定
        ' 2011 12 15  「？」に対応
        Dim bmp1 As New Bitmap(50, 100)
        ' This tile is used for the stretched brackets. It is created on each call and disposed at
        ' the end.
        Dim g1 As Graphics = Graphics.FromImage(bmp1)

        Dim nn As Integer
        Dim ver As Boolean = False
        ' mport1 and mport2 hold a span body, or a fraction's numerator and denominator. n walks
        ' across a numerator in absolute pixels, k2 and sh mark where a root overbar starts and
        ' stops, n2 becomes 6 once a numerator holds a root, and k3 then shifts the denominator 2
        ' pixels right.
        Dim xp, yp, j, n, k, s, n2, k2, sh As Integer
        Dim ofs, n3, k3 As Integer
        Dim mport1, mport2 As String
        Dim ss, ssa As String
        Dim xpa, ypa As Integer
        yp = 40
        ' yp is the line pitch, so each wrap moves the pen 40 pixels down. yy starts 12 pixels
        ' below the caller's value, so fraction numerators, drawn at yy - 12, sit exactly on the
        ' caller's y.
        yy = yy + 12
        xp = 0
        s = 0
        For nn = 1 To st.Length
            ' Þ sets and Ý clears ver. While ver is set, plain denominator characters of a
            ' fraction are drawn 4 pixels lower (yy - 8 instead of yy - 12). Neither marker is
            ' drawn, and neither adds to the width.
            If Microsoft.VisualBasic.Left(st, 1) = "Þ" Then
                ver = True
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ý" Then
                ver = False
            ElseIf Microsoft.VisualBasic.Left(st, 1) >= "a" And Microsoft.VisualBasic.Left(st, nn) < "{" Then
                g.DrawString(Microsoft.VisualBasic.Left(st, 1), fonttype3, Brushes.Black, xx + xp, yy - 6 + 2)
                If Microsoft.VisualBasic.Left(st, 1) = "m" Or Microsoft.VisualBasic.Left(st, 1) = "w" Then
                    xp = xp + 22
                Else
                    xp = xp + 15
                End If
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "$" Then
                ' This span handling is shared by $, &, @ and ¢. It drops the opening marker and
                ' pads three spaces, finds the closing marker at k and takes the body. It then
                ' cuts the body and pads back its length plus two spaces, leaving the closing
                ' marker first for the bottom-of-loop removal. Example: "$AB$x" spends one turn on
                ' four characters but gains seven spaces, so later turns never run out of text;
                ' the surplus turns only draw spaces.
                st = st.Remove(0, 1) + "   "
                k = st.IndexOf("$")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                ss = ""
                For k2 = 1 To mport1.Length + 2
                    ss = ss + " "
                Next
                st = st.Remove(0, k) + ss
                g.DrawString(mport1, fnti, Brushes.Black, xx + xp + 3, yy)
                xp = xp + mport1.Length * 32
                s = s + mport1.Length
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ò" Then
                g.DrawString("2", fonttype2, Brushes.Black, xx + xp + 3, yy - 12)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ó" Then
                g.DrawString("3", fonttype2, Brushes.Black, xx + xp + 3, yy - 12)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "~" Then
                g.DrawString("3", fonttype2, Brushes.Black, xx + xp + 3, yy)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "¡" Then
                g.DrawString("4", fonttype2, Brushes.Black, xx + xp + 3, yy)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Í" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("(", fonttype1, Brushes.Black, -7, 0)
                g.DrawImage(bmp1, xx + xp + 5, yy - 12, 50, 200)
                xp = xp + 11
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ì" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString(")", fonttype1, Brushes.Black, -4, 0)
                g.DrawImage(bmp1, xx + xp + 3, yy - 12, 50, 200)
                xp = xp + 14 - 5 + 3
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ú" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("{", fonttype1, Brushes.Black, -7, 0)
                g.DrawImage(bmp1, xx + xp + 5, yy - 12, 50, 200)
                xp = xp + 11
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ù" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("}", fonttype1, Brushes.Black, -4, 0)
                g.DrawImage(bmp1, xx + xp + 3, yy - 12, 50, 200)
                xp = xp + 14 - 5 + 3
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "&" Then
                st = st.Remove(0, 1) + "   "
                k = st.IndexOf("&")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                ss = ""
                For k2 = 1 To mport1.Length + 2
                    ss = ss + " "
                Next
                st = st.Remove(0, k) + ss
                g.DrawString("√", fnt, Brushes.Black, xx + xp + 3, yy)
                xp = xp + 19
                s = s + 1
                ssa = mport1
                ' Inside a root, letters advance 18 in fonttype3, "^" gives a small 2 advancing
                ' 10, characters from "'" up to "9" in code order (digits, parentheses, + and -)
                ' advance 15, and anything else 23. Each counts one unit and is cut from ssa once
                ' drawn.
                For k2 = 1 To mport1.Length
                    If Microsoft.VisualBasic.Left(ssa, 1) >= "a" And Microsoft.VisualBasic.Left(ssa, nn) < "{" Then
                        g.DrawString(Microsoft.VisualBasic.Left(ssa, 1), fonttype3, Brushes.Black, xx + xp, yy - 6 + 3)
                        If Microsoft.VisualBasic.Left(ssa, 1) = "m" Or Microsoft.VisualBasic.Left(st, 1) = "w" Then
                            xp = xp + 18
                        Else
                            xp = xp + 18
                        End If
                        s = s + 1
                    ElseIf Microsoft.VisualBasic.Left(ssa, 1) = "^" Then
                        g.DrawString("2", fntt, Brushes.Black, xx + xp, yy)
                        xp = xp + 10
                        s = s + 1
                    ElseIf Microsoft.VisualBasic.Left(ssa, 1) >= "'" And Microsoft.VisualBasic.Left(ssa, 1) < ":" Then
                        g.DrawString(Microsoft.VisualBasic.Left(ssa, 1), fonttype1, Brushes.Black, xx + xp, yy - 6 + 7)
                        xp = xp + 15
                        s = s + 1
                    Else
                        g.DrawString(Microsoft.VisualBasic.Left(ssa, 1), fonttype1, Brushes.Black, xx + xp, yy - 6 + 7)
                        xp = xp + 23
                        s = s + 1
                    End If
                    ssa = ssa.Remove(0, 1)
                Next
                g.DrawLine(pen1b, xx + xp - mport1.Length * 16 + 10, yy + 1, xx + xp + 5, yy + 1)
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "@" Then
                st = st.Remove(0, 1) + "   "
                k = st.IndexOf("@")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                ss = ""
                For k2 = 1 To mport1.Length + 2
                    ss = ss + " "
                Next
                st = st.Remove(0, k) + ss
                g.DrawString(mport1, fonttype1, Brushes.Black, xx + xp + 3, yy)
                xp = xp + mport1.Length * 16
                s = s + mport1.Length
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "¢" Then
                st = st.Remove(0, 1) + "   "
                k = st.IndexOf("¢")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                ss = ""
                For k2 = 1 To mport1.Length + 2
                    ss = ss + " "
                Next
                st = st.Remove(0, k) + ss
                g.DrawString(mport1, fonttype1, Brushes.Black, xx + xp + 3, yy)
                If mport1.Length = 2 Then
                    g.DrawArc(pen1b, xx + xp + 8, yy - 2, 24, 10, 185, 170)
                Else
                    g.DrawArc(pen1b, xx + xp + 8, yy - 2, 36, 10, 185, 170)
                End If
                xp = xp + mport1.Length * 16
                s = s + mport1.Length
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Æ" Then
                g.DrawString("+", fonttype1, Brushes.Black, xx + xp + 3, yy - 2)
                g.DrawString("-", fonttype1, Brushes.Black, xx + xp + 3, yy + 8)
                xp = xp + 17
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "^" Then
                g.DrawString("2", fonttype2, Brushes.Black, xx + xp + 3, yy)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ò" Then
                g.DrawString("2", fonttype2, Brushes.Black, xx + xp + 3, yy - 12)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ó" Then
                g.DrawString("3", fonttype2, Brushes.Black, xx + xp + 3, yy - 12)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "#" Then
                st = st.Remove(0, 1) + "  "
                k = st.IndexOf("/")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                st = st.Remove(0, k + 1) + "                   　  "
                k = st.IndexOf("#")
                mport2 = Microsoft.VisualBasic.Left(st, k)
                st = st.Remove(0, k) + "                    　 "
                xp = xp + 2
                ' A numerator of "0" prints a lone 0, and a denominator of "1" prints only the
                ' numerator inline at 15 pixels per character, so "#5/1#" shows 5.
                If mport1 = "0" Then
                    g.DrawString("0", fonttype1, Brushes.Black, xx + xp, yy)
                    xp = xp + 15
                    s = s + 1
                ElseIf mport2 = "1" Then
                    g.DrawString(mport1, fonttype1, Brushes.Black, xx + xp, yy)
                    xp = xp + mport1.Length * 15
                    s = s + mport1.ToString.Length
                Else
                    ' When the numerator is shorter, it is centred with ofs, 7 pixels per
                    ' character of difference, and the bar and advance follow the denominator.
                    ' Example: "#1/12#" gives ofs 7 and sh = 2 * 13 + 5 = 31. The bar runs at yy +
                    ' 13 from xx + xp + 5 to xx + xp + 44, then xp grows by 43 and s by 3.
                    If mport1.ToString.Length < mport2.ToString.Length Then
                        ofs = (mport2.ToString.Length - mport1.ToString.Length) * 7
                        n = xx + xp + 5
                        n2 = 0
                        k2 = 0
                        n3 = 0
                        k3 = 0
                        sh = 0
                        ' n walks the numerator in absolute pixels from xx + xp + 5: 14 per
                        ' character, 10 for "^", 17 for √. Numerator text sits at yy - 12, one row
                        ' above the denominator at yy + 11, and letters sit 3 pixels higher. After
                        ' a √, xpa keeps where the radicand starts and ypa counts the characters
                        ' from the sign to the end.
                        For k = 0 To mport1.Length - 1
                            If mport1.Substring(k, 1) = "√" Then
                                g.DrawString("√", fonttype1, Brushes.Black, n + ofs, yy - 12)
                                k2 = n + 15 + 5
                                n = n + 15 + 2
                                n2 = 6
                                k3 = 2
                                xpa = n
                                ypa = mport1.Length - mport1.IndexOf("√")
                            ElseIf mport1.Substring(k, 1) = "Æ" Then
                                g.DrawString("+", fonttype1, Brushes.Black, n + ofs, yy - 14)
                                g.DrawString("-", fonttype1, Brushes.Black, n + ofs, yy - 4)
                                n = n + 14
                            ElseIf mport1.Substring(k, 1) = "^" Then
                                g.DrawString("2", fonttype2, Brushes.Black, n + ofs + 4, yy - 12)
                                n = n + 10
                            ElseIf mport1.Substring(k, 1) >= "a" And mport1.Substring(k, 1) <= "z" Then
                                g.DrawString(mport1.Substring(k, 1), fonttype3, Brushes.Black, n + ofs, yy - 12 - 5 + 2)
                                n = n + 14
                            Else
                                g.DrawString(mport1.Substring(k, 1), fonttype1, Brushes.Black, n + ofs, yy - 12)
                                n = n + 14
                            End If
                            ' Once a root has been seen, each later + or - sets sh 5 pixels right
                            ' of where that sign began, so the overbar can stop there instead of
                            ' running over the rest. Example: a sign drawn at 86 leaves n at 100,
                            ' so sh = 100 + 5 - 14 = 91.
                            If n2 = 6 Then
                                If mport1.Substring(k, 1) = "+" Or mport1.Substring(k, 1) = "-" Then sh = n + 5 - 14
                            End If
                        Next
                        ' The overbar runs along yy - 11 from the radicand start. With no later
                        ' sign, it spans 15 pixels per character counted from the √, less 7.
                        ' Example: numerator "√3" with xpa 120 gives ypa 2 and a bar from 120 to
                        ' 143, with both ends shifted by ofs.
                        If mport1.IndexOf("√") >= 0 Then
                            g.DrawLine(pen1b, xpa + ofs, yy - 11, If(sh > 0, sh, xpa + 15 * ypa - 7) + ofs, yy - 11)
                        End If
                        ' Denominator characters sit 15 pixels apart from xx + xp + 5 on the row
                        ' at yy + 11, and letters rise 3 pixels. While ver is set, a plain
                        ' character is drawn 4 pixels lower at yy + 15.
                        For k = 0 To mport2.Length - 1
                            If mport2.Substring(k, 1) >= "a" And mport2.Substring(k, 1) <= "z" Then
                                g.DrawString(mport2.Substring(k, 1), fonttype3, Brushes.Black, xx + xp + 5 + 15 * k, 23 + yy - 12 - 5 + 2)
                            ElseIf mport2.Substring(k, 1) = "^" Then
                                g.DrawString("2", fonttype2, Brushes.Black, xx + xp + 5 + 15 * k, 23 + yy - 12 + 2)
                            ElseIf mport2.Substring(k, 1) = "ß" Then
                                ' ß and á draw a root sign with an overbar 10 or 25 pixels long.
                                ' They also set ver, so every later plain character, including
                                ' ones outside this fraction, is drawn 4 pixels lower until Ý
                                ' clears it.
                                g.DrawString("√", fonttype1, Brushes.Black, xx + xp + 5 + 15 * k, 23 + yy - 8)
                                ver = True
                                g.DrawLine(pen1b, xx + xp + 15 + 15 * (k + 1), 25 + yy - 9, xx + xp + 15 + 15 * (k + 1) + 10, 25 + yy - 9)
                            ElseIf mport2.Substring(k, 1) = "á" Then
                                g.DrawString("√", fonttype1, Brushes.Black, xx + xp + 5 + 15 * k, 23 + yy - 8)
                                ver = True
                                g.DrawLine(pen1b, xx + xp + 15 + 15 * (k + 1), 25 + yy - 9, xx + xp + 15 + 15 * (k + 1) + 25, 25 + yy - 9)
                            ElseIf ver = False Then
                                g.DrawString(mport2.Substring(k, 1), fonttype1, Brushes.Black, xx + xp + 5 + 15 * k, 23 + yy - 12)
                                g.DrawString(mport2.Substring(k, 1), fonttype1, Brushes.Black, xx + xp + 5 + 15 * k, 23 + yy - 12)
                            Else
                                g.DrawString(mport2.Substring(k, 1), fonttype1, Brushes.Black, xx + xp + 5 + 15 * k, 23 + yy - 8)
                            End If
                        Next
                        sh = mport2.ToString.Length * 13 + 5
                        g.DrawLine(pen1b, xx + xp + 5, 25 + yy - 12, xx + xp + sh + 13, 25 + yy - 12)
                        xp = xp + sh + 7 + 5
                        s = s + mport2.ToString.Length + 1
                    Else
                        ' When the numerator is at least as long, the denominator is centred with
                        ' ofs, 7 pixels per character of difference, plus k3 = 2 if the numerator
                        ' has a root, and the bar and advance follow the numerator. Example:
                        ' "#3/4#" gives ofs 0 and sh = 14 + 5 = 19. The bar runs from xx + xp + 5
                        ' to xx + xp + 26, xp grows by 26 and s by 2.
                        ofs = (mport1.ToString.Length - mport2.ToString.Length) * 7
                        n = xx + xp + 5
                        n2 = 0
                        k2 = 0
                        n3 = 0
                        k3 = 0
                        sh = 0
                        For k = 0 To mport1.Length - 1
                            If mport1.Substring(k, 1) = "√" Then
                                g.DrawString("√", fonttype1, Brushes.Black, n, yy - 12)
                                k2 = n + 15 + 5
                                n = n + 15 + 2
                                n2 = 6
                                k3 = 2
                            ElseIf mport1.Substring(k, 1) = "Æ" Then
                                g.DrawString("+", fonttype1, Brushes.Black, n, yy - 14)
                                g.DrawString("-", fonttype1, Brushes.Black, n, yy - 4)
                                n = n + 14
                            ElseIf mport1.Substring(k, 1) = "^" Then
                                g.DrawString("2", fonttype2, Brushes.Black, n + 4, yy - 12)
                                n = n + 10
                            ElseIf mport1.Substring(k, 1) >= "a" And mport1.Substring(k, 1) <= "z" Then
                                g.DrawString(mport1.Substring(k, 1), fonttype3, Brushes.Black, n, yy - 12 - 5)
                                n = n + 14
                            Else
                                g.DrawString(mport1.Substring(k, 1), fonttype1, Brushes.Black, n, yy - 12)
                                n = n + 14
                            End If
                            If n2 = 6 Then
                                If mport1.Substring(k, 1) = "+" Or mport1.Substring(k, 1) = "-" Then sh = n + 5 - 14
                            End If
                        Next
                        ' With a root, the overbar starts at k2, 20 pixels right of where the √
                        ' was drawn. It ends at sh when a sign followed the root, else at n + 5.
                        ' n2 also lengthens the fraction bar and the advance by 6 pixels to make
                        ' room for the root.
                        If n2 = 6 Then
                            n3 = n + 5
                            If n3 > sh And sh > 0 Then
                                g.DrawLine(pen1b, k2, yy - 11, sh, yy - 11)
                            Else
                                g.DrawLine(pen1b, k2, yy - 11, n3, yy - 11)
                            End If
                        End If
                        ' Same placement as the other denominator loop, moved right by ofs and k3
                        ' so the denominator centres under the longer numerator.
                        For k = 0 To mport2.Length - 1
                            If mport2.Substring(k, 1) >= "a" And mport2.Substring(k, 1) <= "z" Then
                                g.DrawString(mport2.Substring(k, 1), fonttype3, Brushes.Black, xx + xp + 5 + ofs + k3 + 15 * k, 23 + yy - 12 - 5 + 2)
                            ElseIf mport2.Substring(k, 1) = "^" Then
                                g.DrawString("2", fonttype2, Brushes.Black, xx + xp + 5 + ofs + k3 + 15 * k, 23 + yy - 12 + 2)
                            ElseIf mport2.Substring(k, 1) = "ß" Then
                                g.DrawString("√", fonttype1, Brushes.Black, xx + xp + 5 + ofs + k3 + 15 * k, 23 + yy - 8)
                                ver = True
                                g.DrawLine(pen1b, xx + xp + 15 + ofs + k3 + 15 * (k + 1), 25 + yy - 9, xx + xp + 15 + ofs + k3 + 15 * (k + 1) + 10, 25 + yy - 9)
                            ElseIf mport2.Substring(k, 1) = "á" Then
                                g.DrawString("√", fonttype1, Brushes.Black, xx + xp + 5 + ofs + k3 + 15 * k, 23 + yy - 8)
                                ver = True
                                g.DrawLine(pen1b, xx + xp + 15 + ofs + k3 + 15 * (k + 1), 25 + yy - 9, xx + xp + 15 + ofs + k3 + 15 * (k + 1) + 25, 25 + yy - 9)
                            ElseIf ver = False Then
                                g.DrawString(mport2.Substring(k, 1), fonttype1, Brushes.Black, xx + xp + 5 + ofs + k3 + 15 * k, 23 + yy - 12)
                            Else
                                g.DrawString(mport2.Substring(k, 1), fonttype1, Brushes.Black, xx + xp + 5 + ofs + k3 + 15 * k, 23 + yy - 8)
                            End If
                        Next
                        sh = mport1.ToString.Length * 14 + 5
                        g.DrawLine(pen1b, xx + xp + 5, 25 + yy - 12, xx + xp + sh + 7 + n2, 25 + yy - 12)
                        xp = xp + sh + 7 + 5 + n2 - 5
                        s = s + mport1.ToString.Length + 1
                    End If
                End If
            Else
                ' Unmarked characters are drawn in fonttype1. A character whose Shift_JIS byte
                ' count equals its length is half-width: 14 pixels and one unit. Otherwise it is
                ' full-width: 28 pixels and two units, except "°", which takes two bytes yet
                ' advances only 12.
                g.DrawString(Microsoft.VisualBasic.Left(st, 1), fonttype1, Brushes.Black, xx + xp, yy)
                If Microsoft.VisualBasic.Left(st, 1).Length = LenB(Microsoft.VisualBasic.Left(st, 1)) Then '半角の場合
                    xp = xp + 14
                    s = s + 1
                Else
                    If Microsoft.VisualBasic.Left(st, 1) = "°" Then
                        xp = xp + 12
                    Else
                        xp = xp + 28
                    End If
                    s = s + 2
                End If
            End If
            ' The wrap test runs after every character: s reaching 2 * su units, or xp passing 27
            ' pixels per su. Example: su 15 wraps at 30 units or past 405 pixels, so the fifteenth
            ' full-width character (xp 420, s 30) ends the line. If the next character is a comma
            ' or full stop in any of the four tested forms, it is drawn at the end of this line,
            ' so no line starts with it.
            If s >= su * 2 Or xp > 27 * su Then
                If Microsoft.VisualBasic.Mid(st, 2, 1) = "。" Or Microsoft.VisualBasic.Mid(st, 2, 1) = "，" Or Microsoft.VisualBasic.Mid(st, 2, 1) = "," Or Microsoft.VisualBasic.Mid(st, 2, 1) = "｡" Then
                    g.DrawString(Microsoft.VisualBasic.Mid(st, 2, 1), fonttype1, Brushes.Black, xx + xp, yy)
                    ' Appending a space and then removing the current character leaves the
                    ' punctuation first, so the removal at the bottom of the loop drops it, while
                    ' the total length stays the same.
                    st = st + " "
                    st = st.Remove(0, 1)
                End If
                j = xp
                ' After a wrap, the count starts over, the pen drops one 40-pixel line and returns
                ' to xx.
                s = 0
                yy = yy + yp
                xp = 0
            End If
            ' This removes the character, or the closing span marker, handled in this turn.
            st = st.Remove(0, 1)
        Next

        g1.Dispose()
        bmp1.Dispose()
    End Sub
    ''' <summary>
    ''' Uses the same markup and wrapping rules as gyou2 but draws onto g3. There is no Þ or Ý
    ''' handling, and denominators have no ß or á handling.
    ''' </summary>
    Public Sub gyou23(ByVal xx As Integer, ByVal yy As Integer, ByVal st As String, ByVal su As Integer)
        ' Left(st,1)と@を"と変更    su=行の制限長さ、小文字の半分で数える
        ' 1バイト文字かどうかの判定
        ' 2011 12 15  「？」に対応
        Dim bmp1 As New Bitmap(50, 100)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)

        Dim nn As Integer
        Dim xp, yp, j, n, k, s, n2, k2, sh As Integer
        Dim ofs, n3, k3 As Integer
        Dim mport1, mport2 As String
        Dim ss, ssa As String
        yp = 40
        yy = yy + 12
        xp = 0
        s = 0
        ' This runs the same walk as gyou2, with the same counts, advances and wrap rule. Every
        ' DrawString here targets g3, whose 300 by 600 surface clips anything placed beyond it.
        For nn = 1 To st.Length
            If Microsoft.VisualBasic.Left(st, 1) >= "a" And Microsoft.VisualBasic.Left(st, nn) <= "z" Then
                g3.DrawString(Microsoft.VisualBasic.Left(st, 1), fonttype3, Brushes.Black, xx + xp, yy - 6 + 2)
                If Microsoft.VisualBasic.Left(st, 1) = "m" Or Microsoft.VisualBasic.Left(st, 1) = "w" Then
                    xp = xp + 22
                Else
                    xp = xp + 15
                End If
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "$" Then
                st = st.Remove(0, 1) + "   "
                k = st.IndexOf("$")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                ss = ""
                For k2 = 1 To mport1.Length + 2
                    ss = ss + " "
                Next
                st = st.Remove(0, k) + ss
                g3.DrawString(mport1, fnti, Brushes.Black, xx + xp + 3, yy)
                xp = xp + mport1.Length * 32
                s = s + mport1.Length
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ò" Then
                g3.DrawString("2", fonttype2, Brushes.Black, xx + xp + 3, yy - 12)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ó" Then
                g3.DrawString("3", fonttype2, Brushes.Black, xx + xp + 3, yy - 12)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "~" Then
                g3.DrawString("3", fonttype2, Brushes.Black, xx + xp + 3, yy)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "¡" Then
                g3.DrawString("4", fonttype2, Brushes.Black, xx + xp + 3, yy)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Í" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("(", fonttype1, Brushes.Black, -7, 0)
                g3.DrawImage(bmp1, xx + xp + 5, yy - 12, 50, 200)
                xp = xp + 11
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ì" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString(")", fonttype1, Brushes.Black, -4, 0)
                g3.DrawImage(bmp1, xx + xp + 3, yy - 12, 50, 200)
                xp = xp + 14 - 5 + 3
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ú" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("{", fonttype1, Brushes.Black, -7, 0)
                g3.DrawImage(bmp1, xx + xp + 5, yy - 12, 50, 200)
                xp = xp + 11
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ù" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("}", fonttype1, Brushes.Black, -4, 0)
                g3.DrawImage(bmp1, xx + xp + 3, yy - 12, 50, 200)
                xp = xp + 14 - 5 + 3
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "&" Then
                st = st.Remove(0, 1) + "   "
                k = st.IndexOf("&")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                ss = ""
                For k2 = 1 To mport1.Length + 2
                    ss = ss + " "
                Next
                st = st.Remove(0, k) + ss
                g3.DrawString("√", fnt, Brushes.Black, xx + xp + 3, yy)
                xp = xp + 19
                s = s + 1
                ssa = mport1
                For k2 = 1 To mport1.Length
                    If Microsoft.VisualBasic.Left(ssa, 1) >= "a" And Microsoft.VisualBasic.Left(ssa, nn) < "{" Then
                        ' Here the root body uses fntcc and fnt directly, not fonttype3 and
                        ' fonttype1, so it stays thin even after Midasi picks the bold set.
                        g3.DrawString(Microsoft.VisualBasic.Left(ssa, 1), fntcc, Brushes.Black, xx + xp, yy - 6 + 3)
                        If Microsoft.VisualBasic.Left(ssa, 1) = "m" Or Microsoft.VisualBasic.Left(st, 1) = "w" Then
                            xp = xp + 18
                        Else
                            xp = xp + 18
                        End If
                        s = s + 1
                    ElseIf Microsoft.VisualBasic.Left(ssa, 1) = "^" Then
                        g3.DrawString("2", fntt, Brushes.Black, xx + xp, yy)
                        xp = xp + 10
                        s = s + 1
                    ElseIf Microsoft.VisualBasic.Left(ssa, 1) >= "'" And Microsoft.VisualBasic.Left(ssa, 1) < ":" Then
                        g3.DrawString(Microsoft.VisualBasic.Left(ssa, 1), fnt, Brushes.Black, xx + xp, yy - 6 + 7)
                        xp = xp + 15
                        s = s + 1
                    Else
                        g3.DrawString(Microsoft.VisualBasic.Left(ssa, 1), fnt, Brushes.Black, xx + xp, yy - 6 + 7)
                        xp = xp + 23
                        s = s + 1
                    End If
                    ssa = ssa.Remove(0, 1)
                Next
                g3.DrawLine(pen1b, xx + xp - mport1.Length * 16 + 10, yy + 1, xx + xp + 5, yy + 1)
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "@" Then
                st = st.Remove(0, 1) + "   "
                k = st.IndexOf("@")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                ss = ""
                For k2 = 1 To mport1.Length + 2
                    ss = ss + " "
                Next
                st = st.Remove(0, k) + ss
                g3.DrawString(mport1, fonttype1, Brushes.Black, xx + xp + 3, yy)
                xp = xp + mport1.Length * 16
                s = s + mport1.Length
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "¢" Then
                st = st.Remove(0, 1) + "   "
                k = st.IndexOf("¢")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                ss = ""
                For k2 = 1 To mport1.Length + 2
                    ss = ss + " "
                Next
                st = st.Remove(0, k) + ss
                g3.DrawString(mport1, fonttype1, Brushes.Black, xx + xp + 3, yy)
                If mport1.Length = 2 Then
                    g3.DrawArc(pen1b, xx + xp + 8, yy - 2, 24, 10, 185, 170)
                Else
                    g3.DrawArc(pen1b, xx + xp + 8, yy - 2, 36, 10, 185, 170)
                End If
                xp = xp + mport1.Length * 16
                s = s + mport1.Length
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Æ" Then
                g3.DrawString("+", fonttype1, Brushes.Black, xx + xp + 3, yy - 2)
                g3.DrawString("-", fonttype1, Brushes.Black, xx + xp + 3, yy + 8)
                xp = xp + 17
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "^" Then
                g3.DrawString("2", fonttype2, Brushes.Black, xx + xp + 3, yy)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ò" Then
                g3.DrawString("2", fonttype2, Brushes.Black, xx + xp + 3, yy - 12)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ó" Then
                g3.DrawString("3", fonttype2, Brushes.Black, xx + xp + 3, yy - 12)
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "#" Then
                st = st.Remove(0, 1) + "  "
                k = st.IndexOf("/")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                st = st.Remove(0, k + 1) + "                   　  "
                k = st.IndexOf("#")
                mport2 = Microsoft.VisualBasic.Left(st, k)
                st = st.Remove(0, k) + "                    　 "
                xp = xp + 2
                If mport1 = "0" Then
                    g3.DrawString("0", fonttype1, Brushes.Black, xx + xp, yy)
                    xp = xp + 15
                    s = s + 1
                ElseIf mport2 = "1" Then
                    g3.DrawString(mport1, fonttype1, Brushes.Black, xx + xp, yy)
                    xp = xp + mport1.Length * 15
                    s = s + mport1.ToString.Length
                Else
                    If mport1.ToString.Length < mport2.ToString.Length Then
                        ofs = (mport2.ToString.Length - mport1.ToString.Length) * 7
                        n = xx + xp + 5
                        n2 = 0
                        k2 = 0
                        n3 = 0
                        k3 = 0
                        sh = 0
                        For k = 0 To mport1.Length - 1
                            If mport1.Substring(k, 1) = "√" Then
                                g3.DrawString("√", fonttype1, Brushes.Black, n + ofs, yy - 12)
                                k2 = n + 15 + 5
                                n = n + 15 + 2
                                n2 = 6
                                k3 = 2
                            ElseIf mport1.Substring(k, 1) = "Æ" Then
                                g3.DrawString("+", fonttype1, Brushes.Black, n + ofs, yy - 14)
                                g3.DrawString("-", fonttype1, Brushes.Black, n + ofs, yy - 4)
                                n = n + 14
                            ElseIf mport1.Substring(k, 1) = "^" Then
                                g3.DrawString("2", fonttype2, Brushes.Black, n + ofs + 4, yy - 12)
                                n = n + 10
                            ElseIf mport1.Substring(k, 1) >= "a" And mport1.Substring(k, 1) <= "z" Then
                                g3.DrawString(mport1.Substring(k, 1), fonttype3, Brushes.Black, n + ofs, yy - 12 - 5 + 2)
                                n = n + 14
                            Else
                                g3.DrawString(mport1.Substring(k, 1), fonttype1, Brushes.Black, n + ofs, yy - 12)
                                n = n + 14
                            End If
                            If n2 = 6 Then
                                If mport1.Substring(k, 1) = "+" Or mport1.Substring(k, 1) = "-" Then sh = n + 5 - 14
                            End If
                        Next
                        ' With a root, the overbar runs from k2 to sh when a sign followed the
                        ' root, else to n + 5, and both ends are shifted right by ofs.
                        If n2 = 6 Then g3.DrawLine(pen1b, k2 + ofs, yy - 11, If(sh > 0, sh, n + 5) + ofs, yy - 11)
                        ' In the denominator, letters sit 3 pixels higher in fonttype3. Every
                        ' other character, "^" included, is drawn as itself in fonttype1 at yy +
                        ' 11.
                        For k = 0 To mport2.Length - 1
                            If mport2.Substring(k, 1) >= "a" And mport2.Substring(k, 1) <= "z" Then
                                g3.DrawString(mport2.Substring(k, 1), fonttype3, Brushes.Black, xx + xp + 5 + 15 * k, 23 + yy - 12 - 5 + 2)
                            Else
                                g3.DrawString(mport2.Substring(k, 1), fonttype1, Brushes.Black, xx + xp + 5 + 15 * k, 23 + yy - 12)
                            End If
                        Next
                        sh = mport2.ToString.Length * 13 + 5
                        g3.DrawLine(pen1b, xx + xp + 5, 25 + yy - 12, xx + xp + sh + 13, 25 + yy - 12)
                        xp = xp + sh + 7 + 5
                        s = s + mport2.ToString.Length + 1
                    Else
                        ofs = (mport1.ToString.Length - mport2.ToString.Length) * 7
                        n = xx + xp + 5
                        n2 = 0
                        k2 = 0
                        n3 = 0
                        k3 = 0
                        sh = 0
                        For k = 0 To mport1.Length - 1
                            If mport1.Substring(k, 1) = "√" Then
                                g3.DrawString("√", fonttype1, Brushes.Black, n, yy - 12)
                                k2 = n + 15 + 5
                                n = n + 15 + 2
                                n2 = 6
                                k3 = 2
                            ElseIf mport1.Substring(k, 1) = "Æ" Then
                                g3.DrawString("+", fonttype1, Brushes.Black, n, yy - 14)
                                g3.DrawString("-", fonttype1, Brushes.Black, n, yy - 4)
                                n = n + 14
                            ElseIf mport1.Substring(k, 1) = "^" Then
                                g3.DrawString("2", fonttype2, Brushes.Black, n + 4, yy - 12)
                                n = n + 10
                            ElseIf mport1.Substring(k, 1) >= "a" And mport1.Substring(k, 1) <= "z" Then
                                g3.DrawString(mport1.Substring(k, 1), fonttype3, Brushes.Black, n, yy - 12 - 5 + 2)
                                n = n + 14
                            Else
                                g3.DrawString(mport1.Substring(k, 1), fonttype1, Brushes.Black, n, yy - 12)
                                n = n + 14
                            End If
                            If n2 = 6 Then
                                If mport1.Substring(k, 1) = "+" Or mport1.Substring(k, 1) = "-" Then sh = n + 5 - 14
                            End If
                        Next
                        If n2 = 6 Then
                            n3 = n + 5
                            If n3 > sh And sh > 0 Then
                                g3.DrawLine(pen1b, k2, yy - 11, sh, yy - 11)
                            Else
                                g3.DrawLine(pen1b, k2, yy - 11, n3, yy - 11)
                            End If
                        End If
                        For k = 0 To mport2.Length - 1
                            If mport2.Substring(k, 1) >= "a" And mport2.Substring(k, 1) <= "z" Then
                                g3.DrawString(mport2.Substring(k, 1), fonttype3, Brushes.Black, xx + xp + 5 + ofs + k3 + 15 * k, 23 + yy - 12 - 5 + 2)
                            Else
                                g3.DrawString(mport2.Substring(k, 1), fonttype1, Brushes.Black, xx + xp + 5 + ofs + k3 + 15 * k, 23 + yy - 12)
                            End If
                        Next
                        sh = mport1.ToString.Length * 14 + 5
                        g3.DrawLine(pen1b, xx + xp + 5, 25 + yy - 12, xx + xp + sh + 7 + n2, 25 + yy - 12)
                        xp = xp + sh + 7 + 5 + n2 - 5
                        s = s + mport1.ToString.Length + 1
                    End If
                End If
            Else
                g3.DrawString(Microsoft.VisualBasic.Left(st, 1), fonttype1, Brushes.Black, xx + xp, yy)
                If Microsoft.VisualBasic.Left(st, 1).Length = LenB(Microsoft.VisualBasic.Left(st, 1)) Then '半角の場合
                    xp = xp + 14
                    s = s + 1
                Else
                    If Microsoft.VisualBasic.Left(st, 1) = "°" Then
                        xp = xp + 12
                    Else
                        xp = xp + 28
                    End If
                    s = s + 2
                End If
            End If
            ' The wrap rule matches gyou2. Example: su 10 wraps at 20 units or past 270 pixels, so
            ' the tenth full-width character (xp 280, s 20) ends the line.
            If s >= su * 2 Or xp > 27 * su Then
                If Microsoft.VisualBasic.Mid(st, 2, 1) = "。" Or Microsoft.VisualBasic.Mid(st, 2, 1) = "，" Or Microsoft.VisualBasic.Mid(st, 2, 1) = "," Or Microsoft.VisualBasic.Mid(st, 2, 1) = "｡" Then
                    g3.DrawString(Microsoft.VisualBasic.Mid(st, 2, 1), fonttype1, Brushes.Black, xx + xp, yy)
                    st = st + " "
                    st = st.Remove(0, 1)
                End If
                j = xp
                s = 0
                yy = yy + yp
                xp = 0
            End If
            st = st.Remove(0, 1)
        Next
        g1.Dispose()
        bmp1.Dispose()
    End Sub

    ''' <summary>
    ''' Walks a string with gyou2's markup, advances and wrapping, but draws nothing on the sheet,
    ''' only on its private tile. It returns xp as it stood at the last "=" met in plain text,
    ''' measured from xx on that "=" line. With no "=", or with "=" only inside spans, which are
    ''' consumed whole, it returns 0. Example: "2x=6" gives 14 for the digit and 15 for the letter,
    ''' so 29.
    ''' </summary>
    Public Function GyouIti(ByVal xx As Integer, ByVal yy As Integer, ByVal st As String, ByVal su As Integer) As Integer
        ' Left(st,1)と@を"と変更    su=行の制限長さ、小文字の半分で数える
        ' 1バイト文字かどうかの判定
        ' 2011 12 15  「？」に対応
        Dim bmp1 As New Bitmap(50, 100)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)

        Dim nn, x, y, intx As Integer
        Dim ver As Boolean = False
        Dim xp, yp, j, n, k, s, n2, k2, sh As Integer
        Dim ofs, n3, k3 As Integer
        Dim mport1, mport2 As String
        Dim ss, ssa As String
        yp = 40
        yy = yy + 12
        xp = 0
        s = 0
        For nn = 1 To st.Length
            If Microsoft.VisualBasic.Left(st, 1) = "Þ" Then
                ver = True
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ý" Then
                ver = False
            ElseIf Microsoft.VisualBasic.Left(st, 1) >= "a" And Microsoft.VisualBasic.Left(st, nn) < "{" Then
                If Microsoft.VisualBasic.Left(st, 1) = "m" Or Microsoft.VisualBasic.Left(st, 1) = "w" Then
                    xp = xp + 22
                Else
                    xp = xp + 15
                End If
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "=" Then
                intx = xp
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "$" Then
                st = st.Remove(0, 1) + "   "
                k = st.IndexOf("$")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                ss = ""
                For k2 = 1 To mport1.Length + 2
                    ss = ss + " "
                Next
                st = st.Remove(0, k) + ss
                xp = xp + mport1.Length * 32
                s = s + mport1.Length
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ò" Then
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ó" Then
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "~" Then
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "¡" Then
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Í" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("(", fonttype1, Brushes.Black, -7, 0)
                xp = xp + 11
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ì" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString(")", fonttype1, Brushes.Black, -4, 0)
                xp = xp + 14 - 5 + 3
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ú" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("{", fonttype1, Brushes.Black, -7, 0)
                xp = xp + 11
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ù" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("}", fonttype1, Brushes.Black, -4, 0)
                xp = xp + 14 - 5 + 3
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "&" Then
                st = st.Remove(0, 1) + "   "
                k = st.IndexOf("&")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                ss = ""
                For k2 = 1 To mport1.Length + 2
                    ss = ss + " "
                Next
                st = st.Remove(0, k) + ss
                ' A root adds 19 for the sign, then 18 per letter, 10 per "^", 15 per digit or
                ' sign and 23 for anything else, as gyou2 does.
                xp = xp + 19
                s = s + 1
                ssa = mport1
                For k2 = 1 To mport1.Length
                    If Microsoft.VisualBasic.Left(ssa, 1) >= "a" And Microsoft.VisualBasic.Left(ssa, nn) < "{" Then
                        If Microsoft.VisualBasic.Left(ssa, 1) = "m" Or Microsoft.VisualBasic.Left(st, 1) = "w" Then
                            xp = xp + 18
                        Else
                            xp = xp + 18
                        End If
                        s = s + 1
                    ElseIf Microsoft.VisualBasic.Left(ssa, 1) = "^" Then
                        xp = xp + 10
                        s = s + 1
                    ElseIf Microsoft.VisualBasic.Left(ssa, 1) >= "'" And Microsoft.VisualBasic.Left(ssa, 1) < ":" Then
                        xp = xp + 15
                        s = s + 1
                    Else
                        xp = xp + 23
                        s = s + 1
                    End If
                    ssa = ssa.Remove(0, 1)
                Next
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "@" Then
                st = st.Remove(0, 1) + "   "
                k = st.IndexOf("@")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                ss = ""
                For k2 = 1 To mport1.Length + 2
                    ss = ss + " "
                Next
                st = st.Remove(0, k) + ss
                xp = xp + mport1.Length * 16
                s = s + mport1.Length
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "¢" Then
                st = st.Remove(0, 1) + "   "
                k = st.IndexOf("¢")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                ss = ""
                For k2 = 1 To mport1.Length + 2
                    ss = ss + " "
                Next
                st = st.Remove(0, k) + ss
                If mport1.Length = 2 Then
                Else
                End If
                xp = xp + mport1.Length * 16
                s = s + mport1.Length
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Æ" Then
                xp = xp + 17
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "^" Then
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ò" Then
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ó" Then
                xp = xp + 12
                s = s + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "#" Then
                st = st.Remove(0, 1) + "  "
                k = st.IndexOf("/")
                mport1 = Microsoft.VisualBasic.Left(st, k)
                st = st.Remove(0, k + 1) + "                   　  "
                k = st.IndexOf("#")
                mport2 = Microsoft.VisualBasic.Left(st, k)
                st = st.Remove(0, k) + "                    　 "
                ' After the 2-pixel lead-in, a fraction adds 15 for a zero numerator, or 15 per
                ' numerator character when the denominator is "1". Otherwise it adds 13 per
                ' denominator character plus 17 when the numerator is shorter, else 14 per
                ' numerator character plus 12, and 6 more with a root.
                xp = xp + 2
                If mport1 = "0" Then
                    xp = xp + 15
                    s = s + 1
                ElseIf mport2 = "1" Then
                    xp = xp + mport1.Length * 15
                    s = s + mport1.ToString.Length
                Else
                    If mport1.ToString.Length < mport2.ToString.Length Then
                        ofs = (mport2.ToString.Length - mport1.ToString.Length) * 7
                        n = xx + xp + 5
                        n2 = 0
                        k2 = 0
                        n3 = 0
                        k3 = 0
                        sh = 0
                        For k = 0 To mport1.Length - 1
                            If mport1.Substring(k, 1) = "√" Then
                                k2 = n + 15 + 5
                                n = n + 15 + 2
                                n2 = 6
                                k3 = 2
                                x = n
                                y = mport1.Length - mport1.IndexOf("√")
                            ElseIf mport1.Substring(k, 1) = "Æ" Then
                                n = n + 14
                            ElseIf mport1.Substring(k, 1) = "^" Then
                                n = n + 10
                            ElseIf mport1.Substring(k, 1) >= "a" And mport1.Substring(k, 1) <= "z" Then
                                n = n + 14
                            Else
                                n = n + 14
                            End If
                            If n2 = 6 Then
                                If mport1.Substring(k, 1) = "+" Or mport1.Substring(k, 1) = "-" Then sh = n + 5 - 14
                            End If
                        Next
                        If mport1.IndexOf("√") > 0 Then
                        End If
                        For k = 0 To mport2.Length - 1
                            If mport2.Substring(k, 1) >= "a" And mport2.Substring(k, 1) <= "z" Then
                            ElseIf mport2.Substring(k, 1) = "^" Then
                            ElseIf mport2.Substring(k, 1) = "ß" Then
                                ver = True
                            ElseIf mport2.Substring(k, 1) = "á" Then
                                ver = True
                            ElseIf ver = False Then
                            Else
                            End If
                        Next
                        sh = mport2.ToString.Length * 13 + 5
                        xp = xp + sh + 7 + 5
                        s = s + mport2.ToString.Length + 1
                    Else
                        ofs = (mport1.ToString.Length - mport2.ToString.Length) * 7
                        n = xx + xp + 5
                        n2 = 0
                        k2 = 0
                        n3 = 0
                        k3 = 0
                        sh = 0
                        For k = 0 To mport1.Length - 1
                            If mport1.Substring(k, 1) = "√" Then
                                k2 = n + 15 + 5
                                n = n + 15 + 2
                                n2 = 6
                                k3 = 2
                            ElseIf mport1.Substring(k, 1) = "Æ" Then
                                n = n + 14
                            ElseIf mport1.Substring(k, 1) = "^" Then
                                n = n + 10
                            ElseIf mport1.Substring(k, 1) >= "a" And mport1.Substring(k, 1) <= "z" Then
                                n = n + 14
                            Else
                                n = n + 14
                            End If
                            If n2 = 6 Then
                                If mport1.Substring(k, 1) = "+" Or mport1.Substring(k, 1) = "-" Then sh = n + 5 - 14
                            End If
                        Next
                        If n2 = 6 Then
                            n3 = n + 5
                            If n3 > sh And sh > 0 Then
                            Else
                            End If
                        End If
                        For k = 0 To mport2.Length - 1
                            If mport2.Substring(k, 1) >= "a" And mport2.Substring(k, 1) <= "z" Then
                            ElseIf mport2.Substring(k, 1) = "^" Then
                            ElseIf mport2.Substring(k, 1) = "ß" Then
                                ver = True
                            ElseIf mport2.Substring(k, 1) = "á" Then
                                ver = True
                            ElseIf ver = False Then
                            Else
                            End If
                        Next
                        sh = mport1.ToString.Length * 14 + 5
                        xp = xp + sh + 7 + 5 + n2 - 5
                        s = s + mport1.ToString.Length + 1
                    End If
                End If
            Else
                If Len(Microsoft.VisualBasic.Left(st, 1)) = LenB(Microsoft.VisualBasic.Left(st, 1)) Then '半角の場合
                    xp = xp + 14
                    s = s + 1
                Else
                    If Microsoft.VisualBasic.Left(st, 1) = "°" Then
                        xp = xp + 12
                    Else
                        xp = xp + 28
                    End If
                    s = s + 2
                End If
            End If
            ' Wrapping resets xp to 0, so an "=" on a later line is reported relative to xx on
            ' that line, not the first.
            If s >= su * 2 Or xp > 27 * su Then
                If Microsoft.VisualBasic.Mid(st, 2, 1) = "。" Or Microsoft.VisualBasic.Mid(st, 2, 1) = "，" Or Microsoft.VisualBasic.Mid(st, 2, 1) = "," Or Microsoft.VisualBasic.Mid(st, 2, 1) = "｡" Then
                    st = st + " "
                    st = st.Remove(0, 1)
                End If
                j = xp
                s = 0
                yy = yy + yp
                xp = 0
            End If
            st = st.Remove(0, 1)
        Next
        g1.Dispose()
        bmp1.Dispose()
        Return intx
    End Function

    ''' <summary>
    ''' Sets the bold (futoji) or the thin set of fonts, clears the page and draws the title on both
    ''' halves, "小テスト" + label when tuujyou, else taitoru, and the name box when simei.
    ''' </summary>
    Protected Sub Midasi(ByVal futoji As Boolean, ByVal tuujyou As Boolean, ByVal label As String, ByVal taitoru As String, ByVal simei As Boolean)
        ' This is the vertical offset of the answer half: its title and name box repeat those of
        ' the question half 1040 pixels lower, so the answer header starts at y 1050 on the
        ' 1940-pixel page.
        Dim xx As Integer = 1040
        If futoji Then
            fonttype1 = fntb '20太字
            fonttype2 = fnttb
            fonttype3 = fntccb
            fonttype4 = fntTaitol2  'タイトル文字
        Else
            fonttype1 = fnt  '20
            fonttype2 = fntt
            fonttype3 = fntcc
            fonttype4 = fntTaitol1  'タイトル文字
        End If

        ' The whole sheet is blanked here, so Midasi must come before any other drawing on g, or
        ' that drawing is lost.
        g.FillRectangle(Brushes.White, 0, 0, img.Width, img.Height)
        'タイトル及び年組氏名の記入'
        If tuujyou Then
            ' The standard title starts at x 190 and a free title further left at 100, both at y
            ' 10 in fonttype4.
            g.DrawString("小テスト" + label, fonttype4, Brushes.Black, 190, 10)
        Else
            g.DrawString(taitoru, fonttype4, Brushes.Black, 100, 10)
        End If
        If simei Then
            ' The name box is a 550 by 60 rectangle from (740, 30), with its label drawn inside it
            ' at (800, 50).
            g.DrawString("年 　組   番　氏名", fonttype1, Brushes.Black, 800, 50)
            g.DrawRectangle(pen1b, 740, 30, 550, 60)
        End If
        If tuujyou Then
            g.DrawString("小テスト" + label + "解答", fonttype4, Brushes.Black, 190, 10 + xx)
        Else
            g.DrawString(taitoru + "解答", fonttype4, Brushes.Black, 100, 10 + xx)
        End If
        If simei Then
            g.DrawString("年 　組   番　氏名", fonttype1, Brushes.Black, 800, 50 + xx)
            g.DrawRectangle(pen1b, 740, 30 + xx, 550, 60)
        End If

    End Sub

    ''' <summary>
    ''' Copies the picture PictureBox1 shows to the clipboard after a yes/no prompt, and confirms
    ''' afterwards.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox1.Click
        'マウスがクリックされたとき、クリップボードにコピーする
        Dim result As DialogResult = MessageBox.Show("クリックボードにコピーしますか？", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

        If result = DialogResult.Yes Then
            With PictureBox1
                ' This local img is PictureBox1's image and hides the img field, so what is copied
                ' is whatever the picture box currently shows.
                Dim img As Image = .Image
                If Not (img Is Nothing) Then
                    ' Passing True keeps the data on the clipboard after the program exits.
                    Clipboard.SetDataObject(img, True)
                End If
            End With
            MessageBox.Show("クリックボードにコピーしました。")
        End If
    End Sub

End Class
