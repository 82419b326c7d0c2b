''' <summary>
''' Generates sets of ten random linear equations in one unknown, in ten styles (Mon1 to Mon10), and
''' draws them onto the bitmap img shown in PictureBox1. Each generator writes the heading into
''' monst(0), the problems into monst(1..10) and the answers into mkota(1..10). It also writes up to
''' three working steps per problem into stkota(i), stkota(i + 10) and stkota(i + 20), then passes
''' every line to Gyou2. The strings carry an inline markup that Gyou2, and its twin Gyou23 which
''' targets img3, parse and lay out: #num/den# for a stacked fraction, paired $, &amp;, @ and ¢
''' around special runs, and single marker characters for small digits, tall brackets and a
''' plus-minus sign. RadioButton5 decides whether answers are drawn beside the problems, and the
''' hand-off buttons copy the working arrays into the public mondai, monkotas, moniti and monstkota
''' arrays before reopening another form, so they pass on whatever set was generated last.
''' </summary>
Public Class Form61

    Public canvas As New Bitmap(1300, 1935)
    Public gc As Graphics = Graphics.FromImage(canvas)
    '画面用
    Public pic As New Bitmap(600, 610)
    Dim pg As Graphics = Graphics.FromImage(pic)

    Public g4can1 As New Bitmap(600, 610)
    Dim g4c1 As Graphics = Graphics.FromImage(g4can1)
    Public g4can2 As New Bitmap(600, 610)
    Dim g4c2 As Graphics = Graphics.FromImage(g4can2)
    Public g4can3 As New Bitmap(600, 610)
    Dim g4c3 As Graphics = Graphics.FromImage(g4can3)
    Public g4kan1 As New Bitmap(600, 610)
    Dim g4k1 As Graphics = Graphics.FromImage(g4kan1)
    Public g4kan2 As New Bitmap(600, 610)
    Dim g4k2 As Graphics = Graphics.FromImage(g4kan2)
    Public g4kan3 As New Bitmap(600, 610)
    Dim g4k3 As Graphics = Graphics.FromImage(g4kan3)

    ''' <summary>
    ''' The one surface every generator clears and draws on through g, and the bitmap given to
    ''' PictureBox1; it is 1300 wide, but the generators whiten only its left 600 × 610, which holds
    ''' the problems and the answers drawn at x = 470.
    ''' </summary>
    Dim img As New Bitmap(1300, 610)
    Dim g As Graphics = Graphics.FromImage(img)

    Dim img2 As New Bitmap(600, 610)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    Dim img22 As New Bitmap(600, 610)
    Dim g22 As Graphics = Graphics.FromImage(img22)

    ''' <summary>
    ''' Strip drawn on through g3 by Kakko and Gyou23; anything placed beyond 1090 × 140 is clipped.
    ''' </summary>
    Dim img3 As New Bitmap(1090, 140)
    Dim g3 As Graphics = Graphics.FromImage(img3)

    Public img4 As New Bitmap(600, 610)
    Dim g4 As Graphics = Graphics.FromImage(img4)

    ''' <summary>
    ''' The renderers pick these by role: fnt for ordinary characters and fraction digits, fntcc
    ''' (italic Times New Roman) for letters a–z, fnti for $-runs, fntt for the small exponent-style
    ''' digits, and fntc for the brace in Kakko and Gkakko. When a named family is missing, GDI+
    ''' substitutes another, which changes the glyph widths that the fixed pixel advances assume.
    ''' </summary>
    Dim fntcm As New Font("Times New Roman", 23)
    Dim fnts As New Font("ＭＳ Ｐ明朝", 16)
    Dim fnt As New Font("ＭＳ 明朝", 20)
    Dim fntn As New Font("ＭＳ 明朝", 20, FontStyle.Bold)
    Dim fnti As New Font("ＭＳ 明朝", 20, FontStyle.Italic)
    Dim fntc As New Font("Times New Roman", 26)
    Dim fntcc As New Font("Times New Roman", 22, FontStyle.Italic)
    Dim fntg As New Font("ＭＳ 明朝", 16)
    Dim fntgi As New Font("ＭＳ 明朝", 16, FontStyle.Italic)
    Dim fntge As New Font("Times New Roman", 16, FontStyle.Italic)
    Dim fnt1 As New Font("ＭＳ Ｐゴシック", 20)
    Dim fntt As New Font("ＭＳ Ｐゴシック", 12)
    Dim fnte As New Font("Times New Roman", 32, FontStyle.Italic)

    ''' <summary>
    ''' pen1b draws every fraction bar, root overline and arc in Gyou2 and Gyou23.
    ''' </summary>
    Dim pen1b As New Pen(Color.Black, 1)
    Dim pen2b As New Pen(Color.Black, 2)
    Dim pen3b As New Pen(Color.Black, 3)
    Dim pen4b As New Pen(Color.Black, 4)
    Dim hpen As New Pen(Color.Black, 1)
    Dim npen As New Pen(Color.Black, 1)
    Dim pen1r As New Pen(Color.Red, 1)

    ''' <summary>
    ''' One generator shared by all ten problem builders, so successive clicks continue one random
    ''' sequence instead of restarting it.
    ''' </summary>
    Dim rnd As New Random()

    ''' <summary>
    ''' Public hand-off copies, each 101 elements (0 to 100), which the Button10, Button20,
    ''' Button21, Button13 and Button14 handlers fill from the working arrays before opening another
    ''' form.
    ''' </summary>
    Public moniti(100) As Integer
    Public monkotas(100) As String
    Public mondai(100) As String
    Public monstkota(100) As String

    Public monnum As Integer
    ''' <summary>
    ''' Working arrays rebuilt by each generator: monst(0) is the heading and monst(1..10) the
    ''' problems, mkota(1..10) the answers, and stkota holds three step lines per problem at i, i +
    ''' 10 and i + 20, so indices 1 to 30 are written, with an empty string where a problem has no
    ''' further step.
    ''' </summary>
    Public mkota(20), monst(20), stkota(100) As String
    ''' <summary>
    ''' miti(1) is set to 3 by every generator and copied out with the other arrays.
    ''' </summary>
    Public itist(20), miti(20) As Integer

    ''' <summary>
    ''' Counts the bytes a string takes in Shift_JIS, which Gyou2 and Gyou23 use to tell half-width
    ''' characters (one byte, "x" gives 1) from full-width ones (two bytes, "あ" gives 2). The
    ''' Shift_JIS code page must be available to the runtime, or GetEncoding throws.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        LenB = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function

    ''' <summary>
    ''' Returns the last iLength characters, or the whole string when it is shorter: SRight("abcd",
    ''' 2) is "cd" and SRight("ab", 5) is "ab". A negative length makes Substring throw.
    ''' </summary>
    Shared Function SRight(ByVal stTarget As String, ByVal iLength As Integer) As String
        If iLength <= stTarget.Length Then
            SRight = stTarget.Substring(stTarget.Length - iLength)
        Else
            SRight = stTarget
        End If
    End Function

    ''' <summary>
    ''' Mirror of SRight from the start: SLeft("abcd", 2) is "ab", and a length past the end returns
    ''' the string unchanged.
    ''' </summary>
    Shared Function SLeft(ByVal stTarget As String, ByVal iLength As Integer) As String
        If iLength <= stTarget.Length Then
            SLeft = stTarget.Substring(0, iLength)
        Else
            SLeft = stTarget
        End If
    End Function

    ''' <summary>
    ''' Draws a brace stretched to a chosen height onto img3. The brace is rendered at natural size
    ''' into a white 30 × 60 tile, then scaled into a box 30 wide and bai high whose corner is 10
    ''' left of and 13 above (xx, yy). The white background is scaled along with it, so it paints
    ''' over whatever lay in that box.
    ''' </summary>
    Sub Kakko(ByVal xx As Integer, ByVal yy As Integer, ByVal bai As Integer)
        Dim bmp1 As New Bitmap(30, 60)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        g1.FillRectangle(Brushes.White, 0, 0, 30, 60)
        g1.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(bmp1, xx - 10, yy - 13, 30, bai)
        g1.Dispose()
        bmp1.Dispose()
    End Sub
    ''' <summary>
    ''' Same as Kakko but draws onto img through g, so the brace lands in the picture shown on the
    ''' form.
    ''' </summary>
    Sub Gkakko(ByVal xx As Integer, ByVal yy As Integer, ByVal bai As Integer)
        Dim bmp1 As New Bitmap(30, 60)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        g1.FillRectangle(Brushes.White, 0, 0, 30, 60)
        g1.DrawString("{", fntc, Brushes.Black, 0, 0)
        g.DrawImage(bmp1, xx - 10, yy - 13, 30, bai)
        g1.Dispose()
        bmp1.Dispose()
    End Sub
    ''' <summary>
    ''' Lays out one marked-up line on img, wrapping it into rows 40 pixels apart. It consumes st
    ''' from the front, one token per pass. moji is the pen's pixel offset from xx on the current
    ''' row and sa a running width in half-width units. A row breaks once sa reaches 2 × su or moji
    ''' passes 27 × su, so su = 25 allows 50 units or 675 pixels. bmp1 is a scratch tile for the
    ''' stretched brackets.
    ''' </summary>
    Sub Gyou2(ByVal xx As Integer, ByVal yy As Integer, ByVal st As String, ByVal su As Integer)
        Dim moji, gyou, sa, sa2, aa, a2, a3, a4, hh, ss, mlen, mlen2 As Integer
        Dim rootx, rootlen As Integer
        Dim staa, stbb As String
        ' Empty input draws nothing; leaving here also avoids creating bmp1.
        If st = "" Then Exit Sub
        Dim bmp1 As New Bitmap(50, 100)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        Dim ver As Boolean = False

        gyou = 40
        ' Moves the first row 12 pixels down, so exponents, fraction numerators and brackets drawn
        ' 12 pixels above yy still start at the requested y.
        yy = 12 + yy
        moji = 0
        sa = 0
        ' The upper bound is read once from the starting length. Every branch that swallows a
        ' delimited run therefore appends spaces to st, so the string never runs out before the
        ' last pass; the extra passes only draw blanks after the text.
        For i = 1 To st.Length
            ' Þ and Ý switch ver on and off without drawing or advancing; ver moves plain
            ' denominator characters from yy + 11 down to yy + 15.
            If Strings.Left(st, 1) = "Þ" Then
                ver = True
            ElseIf Strings.Left(st, 1) = "Ý" Then
                ver = False
            ElseIf Strings.Left(st, 1) >= "a" And Strings.Left(st, i) < "{" Then
                g.DrawString(Strings.Left(st, 1), fntcc, Brushes.Black, xx + moji, yy - 6 + 2)
                If Strings.Left(st, 1) = "m" Or Strings.Left(st, 1) = "w" Then
                    moji = moji + 22
                Else
                    moji = moji + 15
                End If
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "$" Then
                ' A $-delimited run. The leading $ is dropped, the text up to the closing $ is
                ' taken out, and staa.Length + 2 spaces are appended in its place, on top of the
                ' three added by the first Remove. The closing $ stays at the front for the Remove
                ' at the end of the pass. For example, "$ab$+1" draws "ab" in fnti and leaves
                ' "$+1" plus padding.
                st = st.Remove(0, 1) & "   "
                aa = st.IndexOf("$")
                staa = Microsoft.VisualBasic.Left(st, aa)
                stbb = ""
                For j = 1 To staa.Length + 2
                    stbb = stbb & " "
                Next
                st = st.Remove(0, aa) & stbb
                g.DrawString(staa, fnti, Brushes.Black, xx + moji + 3, yy)
                ' Each character of the run advances 32 pixels but counts as one unit, so a long
                ' run can trigger the wrap through moji before sa.
                moji = moji + staa.Length * 32
                sa = sa + staa.Length
            ElseIf Strings.Left(st, 1) = "Ò" Then
                g.DrawString("2", fntt, Brushes.Black, xx + moji + 3, yy - 12)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ó" Then
                g.DrawString("3", fntt, Brushes.Black, xx + moji + 3, yy - 12)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "~" Then
                g.DrawString("3", fntt, Brushes.Black, xx + moji + 3, yy)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "¡" Then
                g.DrawString("4", fntt, Brushes.Black, xx + moji + 3, yy)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Í" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("(", fnt, Brushes.Black, -7, 0)
                g.DrawImage(bmp1, xx + moji + 5, yy - 12, 50, 200)
                moji = moji + 11
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ì" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString(")", fnt, Brushes.Black, -4, 0)
                g.DrawImage(bmp1, xx + moji + 3, yy - 12, 50, 200)
                ' A closing bracket advances 12 pixels (14 − 5 + 3), one more than an opening one.
                moji = moji + 14 - 5 + 3
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ú" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("{", fnt, Brushes.Black, -7, 0)
                g.DrawImage(bmp1, xx + moji + 5, yy - 12, 50, 200)
                moji = moji + 11
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ù" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("}", fnt, Brushes.Black, -4, 0)
                g.DrawImage(bmp1, xx + moji + 3, yy - 12, 50, 200)
                moji = moji + 14 - 5 + 3
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "&" Then
                st = st.Remove(0, 1) & "   "
                aa = st.IndexOf("&")

                staa = Microsoft.VisualBasic.Left(st, aa)
                stbb = ""
                For j = 1 To staa.Length + 2
                    stbb = stbb & " "
                Next
                st = st.Remove(0, aa) & stbb

                g.DrawString("√", fnt, Brushes.Black, xx + moji + 3, yy)
                moji = moji + 22
                ' sa2 keeps the pixel offset where the radicand begins, which is the left end of
                ' the overline.
                sa2 = moji
                For i3 = 1 To staa.Length
                    If Strings.Left(staa, 1) >= "a" And Strings.Left(staa, i) < "{" Then
                        g.DrawString(Strings.Left(staa, 1), fntcc, Brushes.Black, xx + moji, yy - 6 + 2)
                        If Strings.Left(staa, 1) = "m" Or Strings.Left(staa, 1) = "w" Then
                            moji = moji + 22
                        Else
                            moji = moji + 15
                        End If
                        sa = sa + 1
                    ElseIf Strings.Left(staa, 1) = "^" Then
                        g.DrawString("2", fntt, Brushes.Black, xx + moji + 3, yy)
                        moji = moji + 12
                        sa = sa + 1
                    Else
                        g.DrawString(Strings.Left(staa, 1), fnt, Brushes.Black, xx + moji, yy)
                        If Strings.Left(staa, 1) >= "(" And Strings.Left(staa, i) < ":" Then
                            moji = moji + 14
                            sa = sa + 1
                        Else
                            moji = moji + 28
                            sa = sa + 1
                        End If
                    End If
                    staa = staa.Remove(0, 1)
                Next
                ' Example: "&2x&" at moji = 0 puts √ at 3, "2" at 22 (a digit, advancing 14) and
                ' "x" at 36 (advancing 15), so the overline runs from xx + 22 to xx + 51 at yy +
                ' 1.
                g.DrawLine(pen1b, xx + sa2, yy + 1, xx + moji, yy + 1)

            ElseIf Strings.Left(st, 1) = "@" Then
                st = st.Remove(0, 1) & "   "
                aa = st.IndexOf("@")

                staa = Microsoft.VisualBasic.Left(st, aa)
                stbb = ""
                For j = 1 To staa.Length + 2
                    stbb = stbb & " "
                Next
                st = st.Remove(0, aa) & stbb

                g.DrawString(staa, fnt, Brushes.Black, xx + moji + 3, yy)
                moji = moji + staa.Length * 16
                sa = sa + staa.Length
            ElseIf Strings.Left(st, 1) = "¢" Then
                st = st.Remove(0, 1) & "   "
                aa = st.IndexOf("¢")

                staa = Microsoft.VisualBasic.Left(st, aa)
                stbb = ""
                For j = 1 To staa.Length + 2
                    stbb = stbb & " "
                Next
                st = st.Remove(0, aa) & stbb

                g.DrawString(staa, fnt, Brushes.Black, xx + moji + 3, yy)
                If staa.Length = 2 Then
                    ' GDI+ measures angles clockwise from the positive x-axis, so starting at 185°
                    ' and sweeping 170° traces the upper half of the 10-pixel-high ellipse, an arc
                    ' over the text.
                    g.DrawArc(pen1b, xx + moji + 8, yy - 2, 24, 10, 185, 170)
                Else
                    g.DrawArc(pen1b, xx + moji + 8, yy - 2, 36, 10, 185, 170)
                End If

                moji = moji + staa.Length * 16
                sa = sa + staa.Length

            ElseIf Strings.Left(st, 1) = "Æ" Then
                g.DrawString("+", fnt, Brushes.Black, xx + moji + 3, yy - 2)
                g.DrawString("-", fnt, Brushes.Black, xx + moji + 3, yy + 8)
                moji = moji + 17
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "^" Then
                g.DrawString("2", fntt, Brushes.Black, xx + moji + 3, yy)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ò" Then
                g.DrawString("2", fntt, Brushes.Black, xx + moji + 3, yy - 12)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ó" Then
                g.DrawString("3", fntt, Brushes.Black, xx + moji + 3, yy - 12)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "#" Then
                st = st.Remove(0, 1) & "  "
                aa = st.IndexOf("/")
                staa = Microsoft.VisualBasic.Left(st, aa)
                st = st.Remove(0, aa + 1) & "                   　  "
                aa = st.IndexOf("#")
                stbb = Microsoft.VisualBasic.Left(st, aa)
                st = st.Remove(0, aa) & "                    　 "
                ' A 2-pixel gap before every fraction.
                moji = moji + 2
                ' A numerator of "0" is drawn as a plain 0, whatever the denominator.
                If staa = "0" Then
                    g.DrawString("0", fnt, Brushes.Black, xx + moji, yy)
                    moji = moji + 15
                    sa = sa + 1
                Else
                    ' A denominator of exactly "1" draws the numerator inline at 15 pixels per
                    ' character; Mon2's step lines such as "#x/1#" rely on this.
                    If stbb = "1" Then

                        g.DrawString(staa, fnt, Brushes.Black, xx + moji, yy)

                        moji = moji + staa.Length * 15
                        sa = sa + staa.ToString.Length
                    Else


                        ' Denominator longer than the numerator. The numerator is shifted right by
                        ' mlen, 7 pixels (half a digit) per character of difference, to centre it
                        ' over the denominator, which starts flush at xx + moji + 5. For example,
                        ' "#1/12#" draws 1 at hh + 7, above the 12.
                        If staa.ToString.Length < stbb.ToString.Length Then
                            mlen = (stbb.ToString.Length - staa.ToString.Length) * 7
                            hh = xx + moji + 5
                            a3 = 0
                            mlen2 = 0
                            a2 = 0
                            ss = 0
                            a4 = 0
                            For j = 0 To staa.Length - 1
                                ' A √ in the numerator takes 17 pixels. rootx marks where the
                                ' radicand starts, rootlen counts the √ and every character after
                                ' it for the overline's length, and a3 = 6 flags that a root was
                                ' seen.
                                If staa.Substring(j, 1) = "√" Then
                                    g.DrawString("√", fnt, Brushes.Black, hh + mlen, yy - 12)
                                    mlen2 = hh + 20
                                    hh = hh + 17
                                    a3 = 6
                                    ss = 2
                                    rootx = hh
                                    rootlen = staa.Length - staa.IndexOf("√")

                                ElseIf staa.Substring(j, 1) = "Æ" Then
                                    g.DrawString("+", fnt, Brushes.Black, hh + mlen, yy - 14)
                                    g.DrawString("-", fnt, Brushes.Black, hh + mlen, yy - 4)
                                    hh = hh + 14
                                ElseIf staa.Substring(j, 1) = "^" Then
                                    g.DrawString("2", fntt, Brushes.Black, hh + mlen + 4, yy - 12)
                                    hh = hh + 10
                                Else
                                    If staa.Substring(j, 1) >= "a" And staa.Substring(j, 1) <= "z" Then
                                        g.DrawString(staa.Substring(j, 1), fntcc, Brushes.Black, hh + mlen, yy - 12 - 5 + 2)
                                    Else
                                        g.DrawString(staa.Substring(j, 1), fnt, Brushes.Black, hh + mlen, yy - 12)
                                    End If
                                    hh = hh + 14
                                End If
                                ' After a root, each + or − records in a4 the position just before
                                ' it, because hh has already moved 14 past the sign. The overline
                                ' therefore stops at the last such sign.
                                If a3 = 6 Then
                                    If staa.Substring(j, 1) = "+" Or staa.Substring(j, 1) = "-" Then
                                        a4 = hh + 5 - 14
                                    End If
                                End If
                            Next
                            ' The overline runs to a + or - after the √ (a4), or else to the end
                            ' of the numerator.
                            If staa.IndexOf("√") >= 0 Then

                                ' With no sign after the root, the line spans 15 pixels per
                                ' counted character, less 7. For "√3", rootlen is 2 and the line
                                ' runs from rootx to rootx + 23, shifted by the same mlen as the
                                ' numerator.
                                g.DrawLine(pen1b, rootx + mlen, yy - 11, If(a4 > 0, a4, rootx + 15 * rootlen - 7) + mlen, yy - 11)
                            End If

                            ' Denominator characters sit at a fixed 15-pixel pitch, 23 pixels
                            ' below the numerator row (yy + 11), or at yy + 15 while ver is set.
                            For j = 0 To stbb.Length - 1
                                If stbb.Substring(j, 1) >= "a" And stbb.Substring(j, 1) <= "z" Then
                                    g.DrawString(stbb.Substring(j, 1), fntcc, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 12 - 5 + 2)
                                ElseIf stbb.Substring(j, 1) = "^" Then
                                    g.DrawString("2", fntt, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 12 + 2)
                                ElseIf stbb.Substring(j, 1) = "ß" Then
                                    g.DrawString("√", fnt, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 8)
                                    ver = True
                                    g.DrawLine(pen1b, xx + moji + 15 + 15 * (j + 1), 25 + yy - 9, xx + moji + 15 + 15 * (j + 1) + 10, 25 + yy - 9)
                                ElseIf stbb.Substring(j, 1) = "á" Then
                                    g.DrawString("√", fnt, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 8)
                                    ver = True
                                    g.DrawLine(pen1b, xx + moji + 15 + 15 * (j + 1), 25 + yy - 9, xx + moji + 15 + 15 * (j + 1) + 25, 25 + yy - 9)
                                Else
                                    If ver = False Then
                                        g.DrawString(stbb.Substring(j, 1), fnt, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 12)
                                        g.DrawString(stbb.Substring(j, 1), fnt, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 12)
                                    Else
                                        g.DrawString(stbb.Substring(j, 1), fnt, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 8)
                                    End If
                                End If
                            Next
                            ' The bar is sized by the denominator at 13 pixels per character. For
                            ' "#1/12#", aa = 31, the bar runs from xx + moji + 5 to xx + moji + 44
                            ' at yy + 13, and moji advances 43. The fraction counts as the
                            ' denominator's length plus one unit.
                            aa = stbb.ToString.Length * 13 + 5
                            g.DrawLine(pen1b, xx + moji + 5, 25 + yy - 12, xx + moji + aa + 13, 25 + yy - 12)
                            moji = moji + aa + 7 + 5
                            sa = sa + stbb.ToString.Length + 1
                        Else
                            ' Numerator at least as long as the denominator. Now the denominator
                            ' is shifted right by mlen and the numerator starts flush at hh = xx +
                            ' moji + 5. For "#12/5#", mlen = 7, so the 5 is centred under the 1
                            ' and 2.
                            mlen = (staa.ToString.Length - stbb.ToString.Length) * 7
                            hh = xx + moji + 5
                            a3 = 0
                            mlen2 = 0
                            a2 = 0
                            ss = 0
                            a4 = 0
                            For j = 0 To staa.Length - 1
                                ' In this case the root overline starts at mlen2, 20 pixels right
                                ' of the √, and ss = 2 nudges the denominator 2 pixels further
                                ' right.
                                If staa.Substring(j, 1) = "√" Then
                                    g.DrawString("√", fnt, Brushes.Black, hh, yy - 12)
                                    mlen2 = hh + 20
                                    hh = hh + 17
                                    a3 = 6
                                    ss = 2
                                ElseIf staa.Substring(j, 1) = "Æ" Then
                                    g.DrawString("+", fnt, Brushes.Black, hh, yy - 14)
                                    g.DrawString("-", fnt, Brushes.Black, hh, yy - 4)
                                    hh = hh + 14
                                ElseIf staa.Substring(j, 1) = "^" Then
                                    g.DrawString("2", fntt, Brushes.Black, hh + 4, yy - 12)
                                    hh = hh + 10
                                Else
                                    If staa.Substring(j, 1) >= "a" And staa.Substring(j, 1) <= "z" Then
                                        g.DrawString(staa.Substring(j, 1), fntcc, Brushes.Black, hh, yy - 12 - 5)
                                    Else
                                        g.DrawString(staa.Substring(j, 1), fnt, Brushes.Black, hh, yy - 12)
                                    End If
                                    hh = hh + 14
                                End If
                                If a3 = 6 Then
                                    If staa.Substring(j, 1) = "+" Or staa.Substring(j, 1) = "-" Then
                                        a4 = hh + 5 - 14
                                    End If
                                End If
                            Next
                            ' The overline ends at a2, 5 pixels past the numerator, or earlier at
                            ' a4 when a sign followed the root. For "#√3/2#" with the √ at hh0,
                            ' the line runs from hh0 + 20 to hh0 + 36.
                            If a3 = 6 Then
                                a2 = hh + 5
                                If a2 > a4 And a4 > 0 Then
                                    g.DrawLine(pen1b, mlen2, yy - 11, a4, yy - 11)
                                Else
                                    g.DrawLine(pen1b, mlen2, yy - 11, a2, yy - 11)
                                End If
                            End If


                            For j = 0 To stbb.Length - 1
                                If stbb.Substring(j, 1) >= "a" And stbb.Substring(j, 1) <= "z" Then
                                    g.DrawString(stbb.Substring(j, 1), fntcc, Brushes.Black, xx + moji + 5 + mlen + ss + 15 * j, 23 + yy - 12 - 5 + 2)
                                ElseIf stbb.Substring(j, 1) = "^" Then
                                    g.DrawString("2", fntt, Brushes.Black, xx + moji + 5 + mlen + ss + 15 * j, 23 + yy - 12 + 2)
                                ElseIf stbb.Substring(j, 1) = "ß" Then
                                    g.DrawString("√", fnt, Brushes.Black, xx + moji + 5 + mlen + ss + 15 * j, 23 + yy - 8)
                                    ver = True
                                    g.DrawLine(pen1b, xx + moji + 15 + mlen + ss + 15 * (j + 1), 25 + yy - 9, xx + moji + 15 + mlen + ss + 15 * (j + 1) + 10, 25 + yy - 9)
                                ElseIf stbb.Substring(j, 1) = "á" Then
                                    g.DrawString("√", fnt, Brushes.Black, xx + moji + 5 + mlen + ss + 15 * j, 23 + yy - 8)
                                    ver = True
                                    g.DrawLine(pen1b, xx + moji + 15 + mlen + ss + 15 * (j + 1), 25 + yy - 9, xx + moji + 15 + mlen + ss + 15 * (j + 1) + 25, 25 + yy - 9)
                                Else
                                    If ver = False Then
                                        g.DrawString(stbb.Substring(j, 1), fnt, Brushes.Black, xx + moji + 5 + mlen + ss + 15 * j, 23 + yy - 12)
                                    Else
                                        g.DrawString(stbb.Substring(j, 1), fnt, Brushes.Black, xx + moji + 5 + mlen + ss + 15 * j, 23 + yy - 8)
                                    End If
                                End If
                            Next

                            ' The bar is sized by the numerator at 14 pixels per character, plus 6
                            ' more for a root. "#12/5#" gives aa = 33, a bar from xx + moji + 5 to
                            ' xx + moji + 40, and a 40-pixel advance; "#√3/2#" stretches the bar
                            ' to + 46 and advances 46.
                            aa = staa.ToString.Length * 14 + 5
                            g.DrawLine(pen1b, xx + moji + 5, 25 + yy - 12, xx + moji + aa + 7 + a3, 25 + yy - 12)
                            moji = moji + aa + 7 + 5 + a3 - 5
                            sa = sa + staa.ToString.Length + 1
                        End If
                    End If
                End If

            Else
                ' Anything else is drawn as itself in fnt. A character that is one byte in
                ' Shift_JIS advances 14 pixels and one unit. A two-byte character such as a kana
                ' advances 28 pixels and two units, except ° which advances 12 but still counts
                ' two.
                g.DrawString(Strings.Left(st, 1), fnt, Brushes.Black, xx + moji, yy)
                If Strings.Left(st, 1).Length = LenB(Strings.Left(st, 1)) Then
                    moji = moji + 14
                    sa = sa + 1
                Else
                    If Strings.Left(st, 1) = "°" Then
                        moji = moji + 12
                    Else
                        moji = moji + 28
                    End If
                    sa = sa + 2
                End If

            End If

            ' Wrap check after each token. The next character is still at position 2, because the
            ' current one is removed below. When it is one of the four listed full-stop or comma
            ' forms, it is drawn at the end of this row and dropped, so a row never starts with
            ' that punctuation; the current character is removed first and a space appended to
            ' keep the length.
            If sa >= su * 2 Or moji > 27 * su Then
                If Mid(st, 2, 1) = "。" Or Mid(st, 2, 1) = "，" Or Mid(st, 2, 1) = "," Or Mid(st, 2, 1) = "｡" Then
                    g.DrawString(Mid(st, 2, 1), fnt, Brushes.Black, xx + moji, yy)
                    st = st & " "
                    st = st.Remove(0, 1)
                End If
                hh = moji
                sa = 0
                yy = yy + gyou
                moji = 0
            End If
            ' Drops the token just handled, or, after a delimited run, its closing delimiter.
            st = st.Remove(0, 1)
        Next

        ' Only the scratch tile is disposed; g and img are fields and stay in use for later calls.
        g1.Dispose()
        bmp1.Dispose()
    End Sub

    ''' <summary>
    ''' The same layout engine as Gyou2, with the same markup and metrics, drawing onto img3 through
    ''' g3. It has no early return for empty text; the loop simply runs zero times. Any change to
    ''' the markup has to be made in both.
    ''' </summary>
    Sub Gyou23(ByVal xx As Integer, ByVal yy As Integer, ByVal st As String, ByVal su As Integer)
        Dim moji, gyou, sa, sa2, aa, a2, a3, a4, hh, ss, mlen, mlen2 As Integer
        Dim staa, stbb As String
        Dim bmp1 As New Bitmap(50, 100)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)

        gyou = 40
        yy = 12 + yy
        moji = 0
        sa = 0
        ' ver starts False, the default for a Boolean local.
        Dim ver As Boolean
        For i = 1 To st.Length
            If Strings.Left(st, 1) = "Þ" Then
                ver = True
            ElseIf Strings.Left(st, 1) = "Ý" Then
                ver = False
            ElseIf Strings.Left(st, 1) >= "a" And Strings.Left(st, i) < "{" Then
                g3.DrawString(Strings.Left(st, 1), fntcc, Brushes.Black, xx + moji, yy - 6 + 2)
                If Strings.Left(st, 1) = "m" Or Strings.Left(st, 1) = "w" Then
                    moji = moji + 22
                Else
                    moji = moji + 15
                End If
                sa = sa + 1

            ElseIf Strings.Left(st, 1) = "$" Then
                st = st.Remove(0, 1) & "   "
                aa = st.IndexOf("$")
                staa = Microsoft.VisualBasic.Left(st, aa)
                stbb = ""
                For j = 1 To staa.Length + 2
                    stbb = stbb & " "
                Next
                st = st.Remove(0, aa) & stbb
                g3.DrawString(staa, fnti, Brushes.Black, xx + moji + 3, yy)
                moji = moji + staa.Length * 32
                sa = sa + staa.Length
            ElseIf Strings.Left(st, 1) = "Ò" Then
                g3.DrawString("2", fntt, Brushes.Black, xx + moji + 3, yy - 12)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ó" Then
                g3.DrawString("3", fntt, Brushes.Black, xx + moji + 3, yy - 12)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "~" Then
                g3.DrawString("3", fntt, Brushes.Black, xx + moji + 3, yy)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "¡" Then
                g3.DrawString("4", fntt, Brushes.Black, xx + moji + 3, yy)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Í" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("(", fnt, Brushes.Black, -7, 0)
                g3.DrawImage(bmp1, xx + moji + 5, yy - 12, 50, 200)
                moji = moji + 11
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ì" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString(")", fnt, Brushes.Black, -4, 0)
                g3.DrawImage(bmp1, xx + moji + 3, yy - 12, 50, 200)
                moji = moji + 14 - 5 + 3
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ú" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("{", fnt, Brushes.Black, -7, 0)
                g3.DrawImage(bmp1, xx + moji + 5, yy - 12, 50, 200)
                moji = moji + 11
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ù" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("}", fnt, Brushes.Black, -4, 0)
                g3.DrawImage(bmp1, xx + moji + 3, yy - 12, 50, 200)
                moji = moji + 14 - 5 + 3
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "&" Then
                st = st.Remove(0, 1) & "   "
                aa = st.IndexOf("&")

                staa = Microsoft.VisualBasic.Left(st, aa)
                stbb = ""
                For j = 1 To staa.Length + 2
                    stbb = stbb & " "
                Next
                st = st.Remove(0, aa) & stbb

                g3.DrawString("√", fnt, Brushes.Black, xx + moji + 3, yy)
                moji = moji + 22
                sa2 = moji
                For i3 = 1 To staa.Length
                    If Strings.Left(staa, 1) >= "a" And Strings.Left(staa, i) < "{" Then
                        g3.DrawString(Strings.Left(staa, 1), fntcc, Brushes.Black, xx + moji, yy - 6 + 2)
                        If Strings.Left(staa, 1) = "m" Or Strings.Left(staa, 1) = "w" Then
                            moji = moji + 22
                        Else
                            moji = moji + 15
                        End If
                        sa = sa + 1
                    ElseIf Strings.Left(staa, 1) = "^" Then
                        g3.DrawString("2", fntt, Brushes.Black, xx + moji + 3, yy)
                        moji = moji + 12
                        sa = sa + 1
                    Else
                        g3.DrawString(Strings.Left(staa, 1), fnt, Brushes.Black, xx + moji, yy)
                        If Strings.Left(staa, 1) >= "(" And Strings.Left(staa, i) < ":" Then
                            moji = moji + 14
                            sa = sa + 1
                        Else
                            moji = moji + 28
                            sa = sa + 1
                        End If
                    End If
                    staa = staa.Remove(0, 1)
                Next
                g3.DrawLine(pen1b, xx + sa2, yy + 1, xx + moji, yy + 1)

            ElseIf Strings.Left(st, 1) = "@" Then
                st = st.Remove(0, 1) & "   "
                aa = st.IndexOf("@")

                staa = Microsoft.VisualBasic.Left(st, aa)
                stbb = ""
                For j = 1 To staa.Length + 2
                    stbb = stbb & " "
                Next
                st = st.Remove(0, aa) & stbb

                g3.DrawString(staa, fnt, Brushes.Black, xx + moji + 3, yy)
                moji = moji + staa.Length * 16
                sa = sa + staa.Length
            ElseIf Strings.Left(st, 1) = "¢" Then
                st = st.Remove(0, 1) & "   "
                aa = st.IndexOf("¢")

                staa = Microsoft.VisualBasic.Left(st, aa)
                stbb = ""
                For j = 1 To staa.Length + 2
                    stbb = stbb & " "
                Next
                st = st.Remove(0, aa) & stbb

                g3.DrawString(staa, fnt, Brushes.Black, xx + moji + 3, yy)
                If staa.Length = 2 Then
                    g3.DrawArc(pen1b, xx + moji + 8, yy - 2, 24, 10, 185, 170)
                Else
                    g3.DrawArc(pen1b, xx + moji + 8, yy - 2, 36, 10, 185, 170)
                End If

                moji = moji + staa.Length * 16
                sa = sa + staa.Length

            ElseIf Strings.Left(st, 1) = "Æ" Then
                g3.DrawString("+", fnt, Brushes.Black, xx + moji + 3, yy - 2)
                g3.DrawString("-", fnt, Brushes.Black, xx + moji + 3, yy + 8)
                moji = moji + 17
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "^" Then
                g3.DrawString("2", fntt, Brushes.Black, xx + moji + 3, yy)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ò" Then
                g3.DrawString("2", fntt, Brushes.Black, xx + moji + 3, yy - 12)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ó" Then
                g3.DrawString("3", fntt, Brushes.Black, xx + moji + 3, yy - 12)
                moji = moji + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "#" Then
                ' Longer padding than in Gyou2. The count only has to exceed the characters
                ' removed, and extra spaces become blank passes.
                st = st.Remove(0, 1) & "  "
                aa = st.IndexOf("/")
                staa = Microsoft.VisualBasic.Left(st, aa)
                st = st.Remove(0, aa + 1) & "                                       　  "
                aa = st.IndexOf("#")
                stbb = Microsoft.VisualBasic.Left(st, aa)
                st = st.Remove(0, aa) & "                                    　 "
                moji = moji + 2
                If staa = "0" Then
                    g3.DrawString("0", fnt, Brushes.Black, xx + moji, yy)
                    moji = moji + 15
                    sa = sa + 1
                Else
                    If stbb = "1" Then

                        g3.DrawString(staa, fnt, Brushes.Black, xx + moji, yy)


                        moji = moji + staa.Length * 15
                        sa = sa + staa.ToString.Length
                    Else


                        If staa.ToString.Length < stbb.ToString.Length Then
                            mlen = (stbb.ToString.Length - staa.ToString.Length) * 7
                            hh = xx + moji + 5
                            a3 = 0
                            mlen2 = 0
                            a2 = 0
                            ss = 0
                            a4 = 0
                            For j = 0 To staa.Length - 1
                                If staa.Substring(j, 1) = "√" Then
                                    g3.DrawString("√", fnt, Brushes.Black, hh + mlen, yy - 12)
                                    mlen2 = hh + 20
                                    hh = hh + 17
                                    a3 = 6
                                    ss = 2

                                ElseIf staa.Substring(j, 1) = "Æ" Then
                                    g3.DrawString("+", fnt, Brushes.Black, hh + mlen, yy - 14)
                                    g3.DrawString("-", fnt, Brushes.Black, hh + mlen, yy - 4)
                                    hh = hh + 14
                                ElseIf staa.Substring(j, 1) = "^" Then
                                    g3.DrawString("2", fntt, Brushes.Black, hh + mlen + 4, yy - 12 + 2)
                                    hh = hh + 10
                                Else
                                    If staa.Substring(j, 1) >= "a" And staa.Substring(j, 1) <= "z" Then
                                        g3.DrawString(staa.Substring(j, 1), fntcc, Brushes.Black, hh + mlen, yy - 12 - 5 + 2)
                                    Else
                                        g3.DrawString(staa.Substring(j, 1), fnt, Brushes.Black, hh + mlen, yy - 12)
                                    End If
                                    hh = hh + 14
                                End If
                                If a3 = 6 Then
                                    If staa.Substring(j, 1) = "+" Or staa.Substring(j, 1) = "-" Then
                                        a4 = hh + 5 - 14
                                    End If
                                End If
                            Next
                            ' Unlike the matching case in Gyou2, this overline runs from 20 pixels
                            ' right of the √ to a4, or else to 5 pixels past the numerator, both
                            ' shifted by mlen.
                            If a3 = 6 Then g3.DrawLine(pen1b, mlen2 + mlen, yy - 11, If(a4 > 0, a4, hh + 5) + mlen, yy - 11)

                            For j = 0 To stbb.Length - 1
                                If stbb.Substring(j, 1) >= "a" And stbb.Substring(j, 1) <= "z" Then
                                    g3.DrawString(stbb.Substring(j, 1), fntcc, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 12 - 5 + 2)
                                ElseIf stbb.Substring(j, 1) = "^" Then
                                    g3.DrawString("2", fntt, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 12 + 2)
                                ElseIf stbb.Substring(j, 1) = "ß" Then
                                    g3.DrawString("√", fnt, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 8)
                                    ver = True
                                    g3.DrawLine(pen1b, xx + moji + 15 + 15 * (j + 1), 25 + yy - 9, xx + moji + 15 + 15 * (j + 1) + 10, 25 + yy - 9)
                                ElseIf stbb.Substring(j, 1) = "á" Then
                                    g3.DrawString("√", fnt, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 8)
                                    ver = True
                                    g3.DrawLine(pen1b, xx + moji + 15 + 15 * (j + 1), 25 + yy - 9, xx + moji + 15 + 15 * (j + 1) + 25, 25 + yy - 9)
                                Else
                                    If ver = False Then
                                        g3.DrawString(stbb.Substring(j, 1), fnt, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 12)
                                        g3.DrawString(stbb.Substring(j, 1), fnt, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 12)
                                    Else
                                        g3.DrawString(stbb.Substring(j, 1), fnt, Brushes.Black, xx + moji + 5 + 15 * j, 23 + yy - 8)
                                    End If
                                End If
                            Next
                            aa = stbb.ToString.Length * 13 + 5
                            g3.DrawLine(pen1b, xx + moji + 5, 25 + yy - 12, xx + moji + aa + 13, 25 + yy - 12)
                            moji = moji + aa + 7 + 5
                            sa = sa + stbb.ToString.Length + 1
                        Else
                            mlen = (staa.ToString.Length - stbb.ToString.Length) * 7
                            hh = xx + moji + 5
                            a3 = 0
                            mlen2 = 0
                            a2 = 0
                            ss = 0
                            a4 = 0
                            For j = 0 To staa.Length - 1
                                If staa.Substring(j, 1) = "√" Then
                                    g3.DrawString("√", fnt, Brushes.Black, hh, yy - 12)
                                    mlen2 = hh + 20
                                    hh = hh + 17
                                    a3 = 6
                                    ss = 2
                                ElseIf staa.Substring(j, 1) = "Æ" Then
                                    g3.DrawString("+", fnt, Brushes.Black, hh, yy - 14)
                                    g3.DrawString("-", fnt, Brushes.Black, hh, yy - 4)
                                    hh = hh + 14
                                ElseIf staa.Substring(j, 1) = "^" Then
                                    g3.DrawString("2", fntt, Brushes.Black, hh + 4, yy - 12)
                                    hh = hh + 10
                                Else
                                    If staa.Substring(j, 1) >= "a" And staa.Substring(j, 1) <= "z" Then
                                        g3.DrawString(staa.Substring(j, 1), fntcc, Brushes.Black, hh, yy - 12 - 5 + 2)
                                    Else
                                        g3.DrawString(staa.Substring(j, 1), fnt, Brushes.Black, hh, yy - 12)
                                    End If
                                    hh = hh + 14
                                End If
                                If a3 = 6 Then
                                    If staa.Substring(j, 1) = "+" Or staa.Substring(j, 1) = "-" Then
                                        a4 = hh + 5 - 14
                                    End If
                                End If
                            Next
                            If a3 = 6 Then
                                a2 = hh + 5
                                If a2 > a4 And a4 > 0 Then
                                    g3.DrawLine(pen1b, mlen2, yy - 11, a4, yy - 11)
                                Else
                                    g3.DrawLine(pen1b, mlen2, yy - 11, a2, yy - 11)
                                End If
                            End If


                            For j = 0 To stbb.Length - 1
                                If stbb.Substring(j, 1) >= "a" And stbb.Substring(j, 1) <= "z" Then
                                    g3.DrawString(stbb.Substring(j, 1), fntcc, Brushes.Black, xx + moji + 5 + mlen + ss + 15 * j, 23 + yy - 12 - 5 + 2)
                                ElseIf stbb.Substring(j, 1) = "^" Then
                                    g3.DrawString("2", fntt, Brushes.Black, xx + moji + 5 + mlen + ss + 15 * j, 23 + yy - 12 + 2)
                                ElseIf stbb.Substring(j, 1) = "ß" Then
                                    g3.DrawString("√", fnt, Brushes.Black, xx + moji + 5 + mlen + ss + 15 * j, 23 + yy - 8)
                                    ver = True
                                    g3.DrawLine(pen1b, xx + moji + 15 + mlen + ss + 15 * (j + 1), 25 + yy - 9, xx + moji + 15 + mlen + ss + 15 * (j + 1) + 10, 25 + yy - 9)
                                ElseIf stbb.Substring(j, 1) = "á" Then
                                    g3.DrawString("√", fnt, Brushes.Black, xx + moji + 5 + mlen + ss + 15 * j, 23 + yy - 8)
                                    ver = True
                                    g3.DrawLine(pen1b, xx + moji + 15 + mlen + ss + 15 * (j + 1), 25 + yy - 9, xx + moji + 15 + mlen + ss + 15 * (j + 1) + 25, 25 + yy - 9)
                                Else
                                    If ver = False Then
                                        g3.DrawString(stbb.Substring(j, 1), fnt, Brushes.Black, xx + moji + 5 + mlen + ss + 15 * j, 23 + yy - 12)
                                    Else
                                        g3.DrawString(stbb.Substring(j, 1), fnt, Brushes.Black, xx + moji + 5 + mlen + ss + 15 * j, 23 + yy - 8)
                                    End If
                                End If
                            Next

                            aa = staa.ToString.Length * 14 + 5
                            g3.DrawLine(pen1b, xx + moji + 5, 25 + yy - 12, xx + moji + aa + 7 + a3, 25 + yy - 12)
                            moji = moji + aa + 7 + 5 + a3 - 5
                            sa = sa + staa.ToString.Length + 1
                        End If
                    End If
                End If

            Else
                g3.DrawString(Strings.Left(st, 1), fnt, Brushes.Black, xx + moji, yy)
                If Strings.Left(st, 1).Length = LenB(Strings.Left(st, 1)) Then
                    moji = moji + 14
                    sa = sa + 1
                Else
                    If Strings.Left(st, 1) = "°" Then
                        moji = moji + 12
                    Else
                        moji = moji + 28
                    End If
                    sa = sa + 2
                End If

            End If

            ' Same wrap rule as Gyou2: 2 × su units or 27 × su pixels, with trailing punctuation
            ' kept on the row.
            If sa >= su * 2 Or moji > 27 * su Then
                If Mid(st, 2, 1) = "。" Or Mid(st, 2, 1) = "，" Or Mid(st, 2, 1) = "," Or Mid(st, 2, 1) = "｡" Then
                    g3.DrawString(Mid(st, 2, 1), fnt, Brushes.Black, xx + moji, yy)
                    st = st & " "
                    st = st.Remove(0, 1)
                End If
                hh = moji
                sa = 0
                yy = yy + gyou
                moji = 0
            End If
            st = st.Remove(0, 1)
        Next
        g1.Dispose()
        bmp1.Dispose()
    End Sub

    ''' <summary>
    ''' Least common multiple of aa and bb, keeping the sign of their product. The loop finds the
    ''' largest i up to |aa| that divides both, which is their greatest common divisor. Dividing
    ''' both by it and multiplying back gives aa × bb / gcd, and the / divisions are exact because
    ''' ss divides both. For example, 4 and 6 give ss = 2, aa = 2, bb = 3 and a result of 12; with
    ''' aa = 0 the loop runs once, ss = 1 and the result is 0.
    ''' </summary>
    Function Smallbai(ByVal aa As Integer, ByVal bb As Integer) As Integer
        Dim i As Integer
        Dim ss As Integer
        For i = 1 To Math.Max(1, Math.Abs(aa))
            If aa Mod i = 0 And bb Mod i = 0 Then
                ss = i
            End If
        Next
        aa = aa / ss
        bb = bb / ss
        Smallbai = aa * bb * ss
    End Function


    ''' <summary>
    ''' Runs at the start of every generator. Button12 is shown only while RadioButton6 is checked,
    ''' so its visibility matches the option in force when the set was built.
    ''' </summary>
    Sub syoki()
        Button12.Hide()

        If RadioButton6.Checked = True Then
            Button12.Show()
        End If

    End Sub

    ''' <summary>
    ''' Builds ten problems of the form x + b = c or b + x = c. The unknown is an integer from −10
    ''' to 9 and b a nonzero integer from −9 to 9, and the steps add −b to both sides.
    ''' </summary>
    Sub Mon1()
        Dim i As Integer
        Dim num1, num2, num21 As Integer
        Dim num11, num12, st11a, ss As String
        Dim num22 As String
        Dim num1s As String

        Dim numa As String
        Dim num As Integer
        Dim num2i, st2ai As String

        syoki()
        miti(1) = 3
        ' Whitens only the left 600 × 610 of img; the heading and the ten rows at y = 55 to 550
        ' fall inside it.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"

        num12 = ""
        num11 = ""
        num1s = ""

        st2ai = ""
        st11a = ""
        ss = ""
        num22 = ""
        num2i = ""


        For i = 1 To 10
            ' Chooses the unknown's letter. rnd.Next(0, 11) returns 0 to 10, so x comes up 8 times
            ' in 11 and a, b and y once each. Every value is covered, so numa is always set.
            num = rnd.Next(0, 11)

            If num >= 0 And num <= 7 Then
                numa = "x"
            ElseIf num = 8 Then
                numa = "a"
            ElseIf num = 9 Then
                numa = "b"
            ElseIf num = 10 Then
                numa = "y"
            End If

            Select Case rnd.Next(0, 2)
                Case 0
                    ' The solution: rnd.Next(0, 20) gives 0 to 19, so num1 runs from −10 to 9 and
                    ' can be 0.
                    num1 = rnd.Next(0, 20) - 10
                    num11 = num1.ToString

                    num2 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        num2 = -1 * num2
                    End If

                    ' num12 is the constant as written in the equation, always signed; num2i is
                    ' its opposite, the term added to both sides in the steps.
                    If num2 < 0 Then
                        num12 = num2.ToString
                        num2i = "+" & Math.Abs(num2).ToString
                    Else
                        num12 = "+" & num2.ToString
                        num2i = "-" & Math.Abs(num2).ToString
                    End If

                    num21 = num1 + num2
                    num22 = num21.ToString
                    ' Example: num1 = 3 and num2 = −5 give monst "x-5=-2", mkota "x=3", stkota(i)
                    ' "x-5+5=-2+5", stkota(i + 10) "x=-2+5" and stkota(i + 20) "x=3".
                    monst(i) = numa & num12 & "=" & num22
                    mkota(i) = numa & "=" & num11
                    stkota(i) = numa & num12 & num2i & "=" & num22 & num2i
                    stkota(i + 10) = numa & "=" & num22 & num2i
                    stkota(i + 20) = mkota(i)

                ' Constant first: num12 has no forced plus sign, so a positive b reads "4+x=…" and
                ' a negative one "-4+x=…".
                Case 1
                    num1 = rnd.Next(0, 20) - 10
                    num11 = num1.ToString

                    num2 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        num2 = -1 * num2
                    End If

                    num12 = num2.ToString

                    If num2 < 0 Then
                        num2i = "+" & Math.Abs(num2).ToString
                    Else
                        num2i = "-" & Math.Abs(num2).ToString
                    End If

                    num21 = num1 + num2
                    num22 = num21.ToString
                    monst(i) = num12 & "+" & numa & "=" & num22
                    mkota(i) = numa & "=" & num11
                    stkota(i) = num12 & "+" & numa & num2i & "=" & num22 & num2i
                    stkota(i + 10) = numa & "=" & num22 & num2i
                    stkota(i + 20) = mkota(i)
            End Select


        Next

        ' The heading is drawn with su of 15, then one row per problem, 55 pixels apart, numbered
        ' "(1)" to "(10)", with su of 25.
        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            ' Both branches draw the problem the same way; checking RadioButton5 only adds the
            ' answer at x = 470 on the same row.
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next
        PictureBox1.Image = img
    End Sub

    ''' <summary>
    ''' Builds ten problems of the form ax = b, solved by dividing both sides by a. Case 0 picks an
    ''' integer answer and computes b from it. Case 1 picks a and b freely and reduces b / a to
    ''' lowest terms, so the answer may be a fraction.
    ''' </summary>
    Sub Mon2()
        Dim i As Integer
        Dim num1, num2, num2r As String
        Dim kota1, kota2, num1s As String
        Dim num3, num4, ss As Integer
        Dim st3, st4 As String
        Dim num5, bai2, bai As Integer

        syoki()

        miti(1) = 3
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"

        num1 = ""
        num2 = ""
        num2r = "" : kota1 = "" : kota2 = "" : num1s = ""
        st3 = "" : st4 = ""
        For i = 1 To 10

            Dim num As Integer
            Dim numa As String

            num = rnd.Next(0, 11)
            If num >= 0 And num <= 7 Then
                numa = "x"
            ElseIf num = 8 Then
                numa = "a"
            ElseIf num = 9 Then
                numa = "b"
            ElseIf num = 10 Then
                numa = "y"
            End If

            Select Case rnd.Next(0, 2)

                Case 0
                    num3 = rnd.Next(0, 20) - 10
                    num1 = num3.ToString
                    num4 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        num4 = -1 * num4
                    End If
                    num2 = num4.ToString
                    ' A coefficient of 1 is turned into −1, so the coefficient is never +1, and ±1
                    ' is written as a bare "-", giving "-x=…".
                    If num4 = 1 Then
                        num4 = -1
                        num2 = "-"
                    End If
                    If num4 = -1 Then
                        num2 = "-"
                    End If
                    num5 = num3 * num4
                    num2r = num5.ToString
                    monst(i) = num2 & numa & "=" & num2r
                    mkota(i) = numa & "=" & num1
                    ' Example: num3 = 4 and num4 = −3 give monst "-3x=-12", mkota "x=4" and the
                    ' step "#-3x/-3#=#-12/-3#", which shows both sides over the coefficient. The
                    ' answer can be 0, giving "-3x=0".
                    stkota(i) = "#" & num2 & numa & "/" & num4.ToString & "#=#" & num2r & "/" & num4.ToString & "#"
                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""

                Case 1
                    num3 = rnd.Next(1, 21)
                    If rnd.Next(0, 2) < 1 Then
                        num3 = -1 * num3
                    End If

                    ' Coefficient text: −1 shows as "-" and 1 as nothing. rnd.Next(1, 21) never
                    ' yields 0, so every value lands in a case.
                    Select Case num3

                        Case Is < -1
                            num1 = num3.ToString
                        Case -1
                            num1 = "-"
                        Case 1
                            num1 = ""
                        Case Is > 1
                            num1 = num3.ToString
                    End Select
                    num4 = rnd.Next(1, 11)
                    If rnd.Next(0, 2) < 1 Then
                        num4 = -1 * num4
                    End If
                    num2 = num4.ToString
                    monst(i) = num1 & numa & "=" & num2

                    ' The sign is moved onto the numerator so the denominator bai is positive. The
                    ' trial loop then keeps the largest i2 up to 10 that divides both, which is
                    ' the full greatest common divisor because |ss| is at most 10.
                    ss = num4
                    bai = num3
                    If bai < 0 Then
                        ss = -1 * ss
                        bai = -1 * bai
                    End If
                    bai2 = 1
                    For i2 = 1 To 10
                        If ss Mod i2 = 0 And bai Mod i2 = 0 Then
                            bai2 = i2
                        End If
                    Next
                    ss = ss / bai2
                    bai = bai / bai2

                    ' Example: 6x = −4 gives ss = −4, bai = 6 and bai2 = 2, so mkota is
                    ' "x=-#2/3#"; −5x = 10 reduces to bai = 1 and gives "x=-2".
                    If bai = 1 Then
                        mkota(i) = numa & "=" & ss.ToString
                    Else
                        If ss < 0 Then
                            num1s = "-"
                        Else
                            num1s = ""
                        End If
                        mkota(i) = numa & "=" & num1s & "#" & Math.Abs(ss).ToString & "/" & bai.ToString & "#"
                    End If
                    ' The step divides both sides by the coefficient as written, unreduced, for
                    ' example "#6x/6#=#-4/6#". With a coefficient of 1 the step contains "#x/1#",
                    ' which Gyou2 draws inline.
                    stkota(i) = "#" & num1 & numa & "/" & num3.ToString & "#=#" & num2 & "/" & num3.ToString & "#"
                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""
            End Select


        Next
        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next
        PictureBox1.Image = img
    End Sub


    ''' <summary>
    ''' Builds ten problems (p/q)x = c with a non-integer fractional coefficient and an integer c,
    ''' solved by multiplying both sides by q/p.
    ''' </summary>
    Sub Mon3()
        Dim i, num1b, num1aa, num1aaa, num1, num2, num3 As Integer
        Dim num1a, num11, num12, num2a, st11a As String
        Dim aa, zz, bb As String
        Dim num13 As String
        Dim num As Integer
        Dim numa As String

        syoki()
        miti(1) = 3
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"

        num13 = ""
        num12 = "" : num2a = "" : st11a = ""
        aa = "" : bb = "" : zz = ""
        For i = 1 To 10
            num = rnd.Next(0, 11)
            If num >= 0 And num <= 7 Then
                numa = "x"
            ElseIf num = 8 Then
                numa = "a"
            ElseIf num = 9 Then
                numa = "b"
            ElseIf num = 10 Then
                numa = "y"
            End If
            ' Draws a numerator from ±1 to ±10 and a denominator from 1 to 10 and reduces them by
            ' trial divisors, which is complete because both are at most 10. It retries while the
            ' reduced denominator is 1, so the coefficient is always a true fraction such as −2/3,
            ' never a whole number.
            Do
                num1 = rnd.Next(1, 11)
                If rnd.Next(0, 2) < 1 Then
                    num1 = -1 * num1
                End If
                num11 = num1.ToString
                num2 = rnd.Next(1, 11)
                num12 = num2.ToString

                num1b = num1
                num1aa = num2
                num1aaa = 1
                For i2 = 1 To 10
                    If num1b Mod i2 = 0 And num1aa Mod i2 = 0 Then
                        num1aaa = i2
                    End If
                Next
                num1b = num1b / num1aaa
                num1aa = num1aa / num1aaa
            Loop While num1aa = 1

            If num1aa = 1 Then

                num11 = num1.ToString
                If num1 < 0 Then
                    num2a = "Í-#1/" & Math.Abs(num1).ToString & "#Ì"
                Else
                    num2a = "#1/" & Math.Abs(num1).ToString & "#"
                End If
            Else
                ' num11 is the coefficient as it appears, for example "-#2/3#". num2a is its
                ' reciprocal, wrapped in the tall brackets Í…Ì when negative.
                If num1 < 0 Then
                    num1a = "-"
                    num11 = num1a & "#" & Math.Abs(num1b).ToString & "/" & num1aa.ToString & "#"
                    num2a = "Í" & num1a & "#" & num1aa.ToString & "/" & Math.Abs(num1b).ToString & "#Ì"

                    ' A reduced numerator of ±1 makes the reciprocal a whole number, written
                    ' "(-3)" or "3" instead of as a fraction.
                    If Math.Abs(num1b) = 1 Then
                        num2a = "(-" & num1aa.ToString & ")"
                    End If
                Else
                    num1a = ""
                    num11 = "#" & Math.Abs(num1b).ToString & "/" & num1aa.ToString & "#"
                    num2a = "#" & num1aa.ToString & "/" & Math.Abs(num1b).ToString & "#"

                    If Math.Abs(num1b) = 1 Then
                        num2a = num1aa.ToString
                    End If
                End If
            End If

            ' Right-hand side: a nonzero integer from −10 to 10.
            num3 = rnd.Next(1, 11)
            If rnd.Next(0, 2) < 1 Then
                num3 = -1 * num3
            End If
            num12 = num3.ToString
            monst(i) = num11 & numa & "=" & num12


            ' The answer is c × q / p, computed from the unreduced p and q with the sign moved to
            ' the numerator. Example: p/q drawn as −4/6 (shown as −2/3) with c = 5 gives num1b =
            ' 30 and num1aa = −4, flipped to −30 and 4, then divided by 2, so mkota is
            ' "x=-#15/2#".
            num1b = num3 * num2
            num1aa = num1
            num1aaa = 1
            If num1aa < 0 Then
                num1b = -1 * num1b
                num1aa = -1 * num1aa
            End If

            For i2 = 1 To 10
                If num1b Mod i2 = 0 And num1aa Mod i2 = 0 Then
                    num1aaa = i2
                End If
            Next
            num1b = num1b / num1aaa
            num1aa = num1aa / num1aaa

            If num1aa = 1 Then
                mkota(i) = numa & "=" & num1b.ToString
            Else
                If num1b < 0 Then
                    num1a = "-"
                Else
                    num1a = ""
                End If
                mkota(i) = numa & "=" & num1a & "#" & Math.Abs(num1b).ToString & "/" & num1aa.ToString & "#"
            End If
            ' The first step multiplies both sides by the reciprocal, for example
            ' "-#2/3#x×Í-#3/2#Ì=5×Í-#3/2#Ì". The second step is the answer, and there is no third.
            stkota(i) = num11 & numa & "×" & num2a & "=" & num12 & "×" & num2a
            stkota(i + 10) = mkota(i)
            stkota(i + 20) = ""

        Next
        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next
        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Builds ten problems with a one-decimal coefficient (0.1 to 0.9, either sign) and an integer
    ''' right-hand side from −9 to 9. They are solved by multiplying both sides by 10 over the
    ''' coefficient's digit.
    ''' </summary>
    Sub mon4()
        Dim i, i2 As Integer
        Dim num, num58, num59, num1a As Integer
        Dim num6, num51, num52, num55 As String
        Dim num1 As Integer
        Dim num2 As Integer
        Dim num23 As String

        Dim numa As String



        syoki()
        miti(1) = 3
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"

        num51 = "" : num55 = "" : num52 = "" : num6 = "" : num23 = ""

        For i = 1 To 10
            num = rnd.Next(0, 11)
            If num >= 0 And num <= 7 Then
                numa = "x"
            ElseIf num = 8 Then
                numa = "a"
            ElseIf num = 9 Then
                numa = "b"
            ElseIf num = 10 Then
                numa = "y"
            End If

            num1 = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then
                num1 = -1 * num1
            End If
            ' Formatted with the current culture, so the decimal separator follows the machine's
            ' settings, for example "-0.4".
            num52 = (num1 / 10).ToString
            ' The multiplier is 10/|d| with the coefficient's sign, in tall brackets when
            ' negative. A digit of 1 makes it the whole number "10" or "(-10)".
            If num1 < 0 Then
                num6 = "Í-#10/" & Math.Abs(num1).ToString & "#Ì"
                If num1 = -1 Then
                    num6 = "(-10)"
                End If
            Else
                num6 = "#10/" & Math.Abs(num1).ToString & "#"
                If num1 = 1 Then
                    num6 = "10"
                End If
            End If

            num2 = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then
                num2 = -1 * num2
            End If
            num55 = num2.ToString
            monst(i) = num52 & numa & "=" & num55

            ' The answer is 10c / d with the sign moved up. Example: d = −4 and c = 6 give num58 =
            ' 60 and num59 = −4, flipped to −60 and 4, then reduced by 4 to "x=-15". The trial
            ' loop to 10 is complete since num59 is at most 9.
            num58 = num2 * 10
            num59 = num1
            If num59 < 0 Then
                num58 = -1 * num58
                num59 = -1 * num59
            End If

            num1a = 1
            For i2 = 1 To 10
                If num58 Mod i2 = 0 And num59 Mod i2 = 0 Then
                    num1a = i2
                End If
            Next
            num58 = num58 / num1a
            num59 = num59 / num1a

            If num59 = 1 Then
                mkota(i) = numa & "=" & num58.ToString
            Else
                If num58 < 0 Then
                    num51 = "-"
                Else
                    num51 = ""
                End If
                mkota(i) = numa & "=" & num51 & "#" & Math.Abs(num58).ToString & "/" & num59.ToString & "#"
            End If
            ' For the same example the step reads "-0.4x×Í-#10/4#Ì=6×Í-#10/4#Ì".
            stkota(i) = num52 & numa & "×" & num6 & "=" & num55 & "×" & num6
            stkota(i + 10) = mkota(i)
            stkota(i + 20) = ""
        Next


        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next
        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Builds ten problems (p/q)x = r/s where both sides are non-integer fractions with parts from
    ''' 1 to 9, solved by multiplying by q/p.
    ''' </summary>
    Sub Mon5()
        Dim i, num2, num3, num31, num32 As Integer
        Dim num21, num11, num41 As String
        Dim num1, num4 As Integer
        Dim num12, num5 As String
        Dim bai As Integer
        Dim num As Integer
        Dim numa As String


        syoki()
        miti(1) = 3
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"

        num21 = "" : num41 = "" : num11 = "" : num5 = "" : num12 = ""

        For i = 1 To 10

            num = rnd.Next(0, 11)
            If num >= 0 And num <= 7 Then
                numa = "x"
            ElseIf num = 8 Then
                numa = "a"
            ElseIf num = 9 Then
                numa = "b"
            ElseIf num = 10 Then
                numa = "y"
            End If


            ' Uses the same retry-until-non-integer scheme as Mon3, limited to 1–9; afterwards
            ' num1 and num3 hold the reduced coefficient.
            Do
                num1 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    num1 = -1 * num1
                End If
                num3 = rnd.Next(1, 10)

                num2 = num1
                num31 = num3
                bai = 1

                For i2 = 1 To 10
                    If num2 Mod i2 = 0 And num31 Mod i2 = 0 Then
                        bai = i2
                    End If
                Next
                num2 = num2 / bai
                num31 = num31 / bai
            Loop While num31 = 1

            If num2 < 0 Then
                num5 = "-"
            Else
                num5 = ""
            End If

            num21 = num5 & "#" & Math.Abs(num2).ToString & "/" & num31.ToString & "#"

            ' num12 is the reciprocal multiplier, in tall brackets when negative and written
            ' "(-q)" when the reduced numerator is −1.
            num1 = num2
            num3 = num31
            If num1 < 0 Then
                num12 = "Í-#" & num31.ToString & "/" & Math.Abs(num2).ToString & "#Ì"
                If num1 = -1 Then
                    num12 = "(-" & num31.ToString & ")"
                End If
            Else
                num12 = "#" & num31.ToString & "/" & Math.Abs(num2).ToString & "#"
                If num1 = -1 Then
                    num12 = num31.ToString
                End If
            End If

            ' The right-hand side is drawn the same way and is again retried until its reduced
            ' denominator is not 1.
            Do
                num4 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    num4 = -1 * num4
                End If
                num32 = rnd.Next(1, 10)

                num2 = num4
                num31 = num32
                bai = 1

                For i2 = 1 To 10
                    If num2 Mod i2 = 0 And num31 Mod i2 = 0 Then
                        bai = i2
                    End If
                Next
                num2 = num2 / bai
                num31 = num31 / bai

            Loop While num31 = 1

            If num2 < 0 Then
                num5 = "-"
            Else
                num5 = ""
            End If

            num41 = num5 & "#" & Math.Abs(num2).ToString & "/" & num31.ToString & "#"

            num4 = num2
            num32 = num31

            monst(i) = num21 & numa & "=" & num41

            ' The answer is (r × q) / (p × s) with the sign moved up, reduced by trial divisors to
            ' 100, which is enough since each product is at most 81. Example: 2/3 x = −4/5 gives
            ' num2 = −12 and num31 = 10, which divide by 2 to "x=-#6/5#".
            num2 = num4 * num3
            num31 = num1 * num32
            If num31 < 0 Then
                num2 = -1 * num2
                num31 = -1 * num31
            End If

            bai = 1
            For i2 = 1 To 100
                If num2 Mod i2 = 0 And num31 Mod i2 = 0 Then
                    bai = i2
                End If
            Next
            num2 = num2 / bai
            num31 = num31 / bai
            If num31 = 1 Then
                mkota(i) = numa & "=" & num2.ToString
            Else
                If num2 < 0 Then
                    num5 = "-"
                Else
                    num5 = ""
                End If
                mkota(i) = numa & "=" & num5 & "#" & Math.Abs(num2).ToString & "/" & num31.ToString & "#"
            End If
            ' The step multiplies both sides by num12, for example "#2/3#x×#3/2#=-#4/5#×#3/2#".
            stkota(i) = num21 & numa & "×" & num12 & "=" & num41 & "×" & num12
            stkota(i + 10) = mkota(i)
            stkota(i + 20) = ""
        Next

        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next
        PictureBox1.Image = img

    End Sub
    ''' <summary>
    ''' Builds ten problems (p/q)x = d with a non-integer fractional coefficient and a one-decimal
    ''' right-hand side; the working shows the decimal as a fraction over 10.
    ''' </summary>
    Sub Mon6()
        Dim i, num, num1, num2, num3, num4, num3b, bai As Integer

        Dim num1a, num1b, num1c, num2b As String
        Dim num3i As String
        Dim numa As String

        syoki()
        miti(1) = 3
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"

        num1b = ""
        num1c = ""
        num2b = ""
        num1a = ""
        num3i = ""

        For i = 1 To 10
            num = rnd.Next(0, 11)
            If num >= 0 And num <= 7 Then
                numa = "x"
            ElseIf num = 8 Then
                numa = "a"
            ElseIf num = 9 Then
                numa = "b"
            ElseIf num = 10 Then
                numa = "y"
            End If

            ' The coefficient is chosen and reduced as in Mon5; num2b is its reciprocal, a whole
            ' number when the reduced numerator is ±1.
            Do
                num1 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    num1 = -1 * num1
                End If
                num3 = rnd.Next(1, 10)

                num2 = num1
                num3b = num3
                bai = 1

                For i2 = 1 To 10
                    If num2 Mod i2 = 0 And num3b Mod i2 = 0 Then
                        bai = i2
                    End If
                Next
                num2 = num2 / bai
                num3b = num3b / bai
            Loop While num3b = 1

            If num2 < 0 Then
                num1a = "-"
            Else
                num1a = ""
            End If

            num1b = num1a & "#" & Math.Abs(num2).ToString & "/" & num3b.ToString & "#"

            num1 = num2
            num3 = num3b
            If num1 < 0 Then
                num2b = "Í-#" & num3b.ToString & "/" & Math.Abs(num2).ToString & "#Ì"
                If num2 = -1 Then
                    num2b = "(-" & num3b.ToString & ")"
                End If
            Else
                num2b = "#" & num3b.ToString & "/" & Math.Abs(num2).ToString & "#"
                If num2 = 1 Then
                    num2b = num3b.ToString
                End If
            End If

            num4 = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then
                num4 = -1 * num4
            End If
            ' num3i is the decimal shown in the problem; num1c is the same value as a fraction
            ' over 10, used in the step so both sides are fractions.
            num3i = (num4 / 10).ToString

            If num4 < 0 Then
                num1c = "-#" & Math.Abs(num4).ToString & "/10#"
            Else
                num1c = "#" & Math.Abs(num4).ToString & "/10#"
            End If

            monst(i) = num1b & numa & "=" & num3i

            ' The answer is (d × q) / (p × 10). Example: −3/4 x = 0.6 gives num2 = 24 and num3b =
            ' −30, flipped to −24 and 30, then divided by 6 to "x=-#4/5#".
            num2 = num4 * num3
            num3b = num1 * 10
            If num3b < 0 Then
                num2 = -1 * num2
                num3b = -1 * num3b
            End If
            bai = 1

            For i2 = 1 To 100
                If num2 Mod i2 = 0 And num3b Mod i2 = 0 Then
                    bai = i2
                End If
            Next

            num2 = num2 / bai
            num3b = num3b / bai

            If num3b = 1 Then
                mkota(i) = numa & "=" & num2.ToString
            Else
                If num2 < 0 Then
                    num1a = "-"
                Else
                    num1a = ""
                End If
                mkota(i) = numa & "=" & num1a & "#" & Math.Abs(num2).ToString & "/" & num3b.ToString & "#"
            End If
            ' For that example the step reads "-#3/4#x×Í-#4/3#Ì=#6/10#×Í-#4/3#Ì".
            stkota(i) = num1b & numa & "×" & num2b & "=" & num1c & "×" & num2b
            stkota(i + 10) = mkota(i)
            stkota(i + 20) = ""

        Next

        Gyou2(0, 0, monst(0), 15)

        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next
        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Builds ten problems ax + b = c with integer a, b and answer, solved by moving b across and
    ''' then dividing.
    ''' </summary>
    Sub Mon7()
        Dim i As Integer
        Dim num, num4, num5 As Integer
        Dim num51, num52 As Integer

        Dim num6a, st22, num6c, stc As String

        Dim numa As String
        Dim numkc As String

        syoki()
        miti(1) = 3
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"

        num6a = ""
        st22 = "22"
        stc = ""
        num6c = "" : numkc = ""

        For i = 1 To 10

            num = rnd.Next(0, 11)
            If num >= 0 And num <= 7 Then
                numa = "x"
            ElseIf num = 8 Then
                numa = "a"
            ElseIf num = 9 Then
                numa = "b"
            ElseIf num = 10 Then
                numa = "y"
            End If

            ' a, b and the answer are each a nonzero integer from −9 to 9. c is computed from
            ' them, and the loop retries while |c| is 100 or more.
            Do

                num4 = rnd.Next(1, 10)

                If rnd.Next(0, 2) < 1 Then
                    num4 = -1 * num4
                    If num4 = 1 Then
                        num4 = -1
                    End If
                End If

                ' Coefficient text: 1 shows as nothing and −1 as "-"; 0 cannot occur.
                Select Case num4
                    Case Is < -1
                        num6a = num4.ToString
                    Case -1
                        num6a = "-"
                    Case 1
                        num6a = ""
                    Case Is > 1
                        num6a = num4.ToString
                End Select

                num5 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    num5 = -1 * num5
                    If num5 = 1 Then
                        num5 = -1
                    End If
                End If

                ' st22 is b as written, always signed; stc is its opposite, appended to the right
                ' side in the first step.
                If num5 < 0 Then
                    st22 = num5.ToString
                    stc = "+" & Math.Abs(num5).ToString
                Else
                    st22 = "+" & num5.ToString
                    stc = "-" & Math.Abs(num5).ToString
                End If

                num51 = rnd.Next(1, 10)

                If rnd.Next(0, 2) < 1 Then
                    num51 = -1 * num51
                End If

                num6c = num51.ToString
                num52 = num4 * num51 + num5

            Loop While Math.Abs(num52) >= 100

            numkc = num52.ToString
            ' Example: a = −3, b = 4 and answer 2 give c = −2, monst "-3x+4=-2" and the steps
            ' "-3x=-2-4", "-3x=-6" and "x=2".
            monst(i) = num6a & numa & st22 & "=" & numkc
            mkota(i) = numa & "=" & num6c
            stkota(i) = num6a & numa & "=" & numkc & stc
            stkota(i + 10) = num6a & numa & "=" & (num51 * num4).ToString
            stkota(i + 20) = mkota(i)

        Next

        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next
        PictureBox1.Image = img

    End Sub
    ''' <summary>
    ''' Builds ten problems ax = bx + c, solved by moving bx to the left and dividing by a − b.
    ''' </summary>
    Sub Mon8()
        Dim i As Integer
        Dim stc, numkc, numkb, num8, num52, num8zz, num51zz, num6a As String
        Dim num13 As Integer
        Dim num42, num5, num6, num51 As Integer
        Dim numka As String
        Dim numa As String

        syoki()
        miti(1) = 3

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"

        stc = "" : numkc = "22" : numkb = "" : numka = "" : num8 = "" : num6a = ""
        num52 = "" : num8zz = "" : num51zz = ""
        For i = 1 To 10


            num13 = rnd.Next(0, 11)
            If num13 >= 0 And num13 <= 7 Then
                numa = "x"
            ElseIf num13 = 8 Then
                numa = "a"
            ElseIf num13 = 9 Then
                numa = "b"
            ElseIf num13 = 10 Then
                numa = "y"
            End If

            Do

                ' a and b (num5, num6) are redrawn until they differ, so a − b is never 0 and the
                ' answer is unique.
                Do
                    num5 = rnd.Next(1, 10)

                    If rnd.Next(0, 2) < 1 Then
                        num5 = -1 * num5

                    End If

                    num6 = rnd.Next(1, 10)

                    If rnd.Next(0, 2) < 1 Then
                        num6 = -1 * num6

                    End If
                Loop While num5 = num6

                Select Case num5
                    Case Is < -1
                        numkb = num5.ToString
                    Case -1
                        numkb = "-"
                    Case 1
                        numkb = ""
                    Case Is > 1
                        numkb = num5.ToString
                End Select

                ' numkc is b as a coefficient in the equation, and stc is −b written as a signed
                ' term for the step. For example, b = 2 gives "2" and "-2", and b = −1 gives "-"
                ' and "+".
                Select Case num6

                    Case Is < -1
                        numkc = num6.ToString
                        stc = "+" & Math.Abs(num6).ToString
                    Case -1
                        numkc = "-"
                        stc = "+"
                    Case 1
                        numkc = ""
                        stc = "-"
                    Case Is > 1
                        numkc = num6.ToString
                        stc = "-" & Math.Abs(num6).ToString
                End Select

                num51 = rnd.Next(1, 10)

                If rnd.Next(0, 2) < 1 Then
                    num51 = -1 * num51

                End If

                num52 = num51.ToString
                ' c = (a − b) × answer, so the answer is an integer; the loop keeps |c| below 100.
                num42 = num5 * num51 - num6 * num51

            Loop While Math.Abs(num42) >= 100
            ' A positive c gets a "+" so it reads as a term after bx; a negative one already
            ' carries "-".
            If num42 <= 0 Then
                num8 = num42.ToString
            Else
                num8 = "+" & num42.ToString
            End If
            num8zz = num42.ToString

            ' Example: a = 5, b = 2 and answer −3 give c = −9, monst "5x=2x-9" and the steps
            ' "5x-2x=-9", "3x=-9" and "x=-3".
            monst(i) = numkb & numa & "=" & numkc & numa & num8
            mkota(i) = numa & "=" & num52
            stkota(i) = numkb & numa & stc & numa & "=" & num8zz
            ' Coefficient text for a − b. Since a ≠ b the value is never 0, so one case always
            ' applies.
            Select Case num5 - num6

                Case Is < -1
                    num6a = (num5 - num6).ToString
                Case -1
                    num6a = "-"
                Case 1
                    num6a = ""
                Case Is > 0
                    num6a = (num5 - num6).ToString
            End Select
            stkota(i + 10) = num6a & numa & "=" & num8zz
            ' When a − b is 1, the second step already reads "x=…" and equals the answer, so the
            ' third step is left empty instead of repeating it.
            If stkota(i + 10) = mkota(i) Then
                stkota(i + 20) = ""
            Else
                stkota(i + 20) = mkota(i)
            End If
        Next
        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next
        PictureBox1.Image = img

    End Sub
    ''' <summary>
    ''' Builds ten problems ax + c = bx + d with an integer answer, solved by collecting x on the
    ''' left and the constants on the right.
    ''' </summary>
    Sub Mon9()
        Dim i As Integer
        Dim num, num42 As Integer
        Dim num16, stc, num52, num8zz, num8 As String
        Dim num2, num3, num4, num5 As Integer
        Dim num14, num11, num12, num13 As String
        Dim numa As String

        syoki()
        miti(1) = 3
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"


        num16 = "" : stc = "22" : num11 = "" : num12 = "" : num13 = ""
        num14 = "" : num52 = ""
        num8zz = "" : num8 = ""
        For i = 1 To 10

            num = rnd.Next(0, 11)
            If num >= 0 And num <= 7 Then
                numa = "x"
            ElseIf num = 8 Then
                numa = "a"
            ElseIf num = 9 Then
                numa = "b"
            ElseIf num = 10 Then
                numa = "y"
            End If

            Do

                ' a and b are redrawn until they differ, as in Mon8.
                Do
                    num2 = rnd.Next(1, 10)

                    If rnd.Next(0, 2) < 1 Then
                        num2 = -1 * num2

                    End If
                    num3 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        num3 = -1 * num3
                    End If

                Loop While num2 = num3

                Select Case num2

                    Case Is < -1
                        num16 = num2.ToString
                    Case -1
                        num16 = "-"
                    Case 1
                        num16 = ""
                    Case Is > 1
                        num16 = num2.ToString
                End Select


                ' stc is b's text on the right side; num13 is −b as a signed term for the first
                ' step.
                Select Case num3

                    Case Is < -1
                        stc = num3.ToString
                        num13 = "+" & Math.Abs(num3).ToString
                    Case -1
                        stc = "-"
                        num13 = "+"
                    Case 1
                        stc = ""
                        num13 = "-"
                    Case Is > 1
                        stc = num3.ToString
                        num13 = "-" & Math.Abs(num3).ToString
                End Select

                num5 = rnd.Next(1, 10)

                If rnd.Next(0, 2) < 1 Then
                    num5 = -1 * num5
                    If num5 = 1 Then
                        num5 = -1
                    End If
                End If

                ' num12 is c as written on the left, always signed; num8 is −c, appended to the
                ' right side in the first step.
                If num5 <= 0 Then
                    num12 = num5.ToString
                    num8 = "+" & Math.Abs(num5).ToString
                Else
                    num12 = "+" & num5.ToString
                    num8 = "-" & Math.Abs(num5).ToString
                End If

                num4 = rnd.Next(1, 10)

                If rnd.Next(0, 2) < 1 Then
                    num4 = -1 * num4

                End If

                num52 = num4.ToString
                ' d = (a − b) × answer + c, so the answer is an integer.
                num42 = num2 * num4 - num3 * num4 + num5

            Loop While Math.Abs(num42) >= 100


            If num42 <= 0 Then
                num11 = num42.ToString
                num8zz = num11
            Else
                num11 = "+" & num42.ToString
                num8zz = num42.ToString
            End If

            ' Example: a = 4, b = 1, c = −2 and answer 3 give d = 7, monst "4x-2=x+7" and the
            ' first step "4x-x=7+2".
            monst(i) = num16 & numa & num12 & "=" & stc & numa & num11
            mkota(i) = numa & "=" & num52
            stkota(i) = num16 & numa & num13 & numa & "=" & num8zz & num8
            ' num13 and num8 are reused after stkota(i) is built: num13 becomes the text of a − b
            ' and num8 the value d − c, giving "3x=9" and then "x=3" for the example. Moving these
            ' lines above stkota(i) would change the first step.
            Select Case num2 - num3

                Case Is < -1
                    num13 = (num2 - num3).ToString
                Case -1
                    num13 = "-"
                Case 1
                    num13 = ""
                Case Is > 1
                    num13 = (num2 - num3).ToString
            End Select
            num8 = (num42 - num5).ToString
            stkota(i + 10) = num13 & numa & "=" & num8
            stkota(i + 20) = mkota(i)

        Next

        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next
        PictureBox1.Image = img
    End Sub

    ''' <summary>
    ''' Builds ten problems ax + c = bx + d with all four values picked at random, so the answer (d
    ''' − c)/(a − b) may be a fraction or 0.
    ''' </summary>
    Sub Mon10()
        Dim i, i2, num As Integer
        Dim num6, num8 As Integer
        Dim num1b As Integer
        Dim num11, num62, stcc1a, num7a, num62a, numk As String

        Dim num1, num2, num3, num5 As Integer
        Dim num12, num13, num15, num65, num66 As String

        Dim numa, numb As String
        Dim numka As String

        syoki()
        miti(1) = 3
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"

        num11 = "" : stcc1a = "22" : num12 = "" : num13 = "" : numka = ""
        num15 = "" : num65 = "" : num62 = "" : num62a = ""
        num66 = "" : numb = "" : numk = ""
        For i = 1 To 10
            num = rnd.Next(0, 11)
            If num >= 0 And num <= 7 Then
                numa = "x"
            ElseIf num = 8 Then
                numa = "a"
            ElseIf num = 9 Then
                numa = "b"
            ElseIf num = 10 Then
                numa = "y"
            End If

            ' The coefficients are redrawn until they differ, so a − b is nonzero.
            Do

                num1 = rnd.Next(1, 10)

                If rnd.Next(0, 2) < 1 Then
                    num1 = -1 * num1

                End If
                num2 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    num2 = -1 * num2
                End If
            Loop While num1 = num2

            Select Case num1

                Case Is < -1
                    num11 = num1.ToString
                Case -1
                    num11 = "-"
                Case 1
                    num11 = ""
                Case Is > 1
                    num11 = num1.ToString
            End Select


            Select Case num2
                Case Is < -1
                    stcc1a = num2.ToString
                    numk = "+" & Math.Abs(num2).ToString
                Case -1
                    stcc1a = "-"
                    numk = "+"
                Case 1
                    stcc1a = ""
                    numk = "-"
                Case Is > 1
                    stcc1a = num2.ToString
                    numk = "-" & Math.Abs(num2).ToString
            End Select

            num3 = rnd.Next(1, 10)

            If rnd.Next(0, 2) < 1 Then
                num3 = -1 * num3
            End If

            ' num12 is c as written, always signed; num66 is −c for the first step.
            Select Case num3

                Case Is <= 0
                    num12 = num3.ToString
                    num66 = "+" & Math.Abs(num3).ToString
                Case Else
                    num12 = "+" & num3.ToString
                    num66 = "-" & Math.Abs(num3).ToString
            End Select


            num5 = rnd.Next(1, 10)

            If rnd.Next(0, 2) < 1 Then
                num5 = -1 * num5
            End If

            ' numka is d as written, always signed; num13 is d without a forced sign, used to
            ' start the right side of the first step.
            Select Case num5

                Case Is <= 0
                    numka = num5.ToString
                Case Else
                    numka = "+" & num5.ToString
            End Select
            num13 = num5.ToString
            monst(i) = num11 & numa & num12 & "=" & stcc1a & numa & numka

            ' The answer is (d − c)/(a − b), with the sign moved onto the numerator.
            num6 = num5 - num3
            num8 = num1 - num2

            Select Case num8

                Case Is < 0
                    num6 = -1 * num6
                    num8 = -1 * num8
            End Select
            num1b = 1

            ' Trial divisors to 100 cover every case, since both parts are at most 18. When d = c
            ' the numerator is 0, so num1b becomes |a − b|, num8 reduces to 1 and the answer is
            ' "x=0".
            For i2 = 1 To 100

                If num6 Mod i2 = 0 And num8 Mod i2 = 0 Then
                    num1b = i2
                End If
            Next

            num6 = num6 / num1b
            num8 = num8 / num1b

            ' Example: 2x + 1 = 5x − 3 gives num6 = −4 and num8 = −3, flipped to 4 and 3, so mkota
            ' is "x=#4/3#".
            If num8 = 1 Then
                mkota(i) = numa & "=" & num6.ToString
            Else
                If num6 < 0 Then
                    num62 = "-"
                Else
                    num62 = ""
                End If
                mkota(i) = numa & "=" & num62 & "#" & Math.Abs(num6).ToString & "/" & num8.ToString & "#"
            End If
            ' Steps for that example: "2x-5x=-3-1", then "-3x=-4" (unreduced), then the answer.
            stkota(i) = num11 & numa & numk & numa & "=" & num13 & num66
            Select Case (num1 - num2)

                Case Is < -1
                    num7a = (num1 - num2).ToString
                Case -1

                    num7a = "-"
                Case 1

                    num7a = ""
                Case Is > 1

                    num7a = (num1 - num2).ToString
            End Select

            num65 = (num5 - num3).ToString
            stkota(i + 10) = num7a & numa & "=" & num65
            stkota(i + 20) = mkota(i)

        Next


        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next
        PictureBox1.Image = img

    End Sub

    ''' <summary>
    ''' Publishes the current set and reopens Form62. Only indices 0 to 10 of monst, mkota and miti
    ''' are copied, which covers the heading and the ten problems; all 101 stkota entries are
    ''' copied.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim i As Integer

        For i = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next

        For i = 0 To 100
            monstkota(i) = stkota(i)
        Next

        ' Closing the default instance first means Show brings up a new instance instead of the
        ' one already open.
        Form62.Close()
        Form62.Show()
    End Sub


    ''' <summary>
    ''' Same hand-off as Button10, then reopens Form63.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        Dim i As Integer

        For i = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next

        For i = 0 To 100
            monstkota(i) = stkota(i)
        Next

        Form63.Close()
        Form63.Show()
    End Sub

    ''' <summary>
    ''' Same hand-off as Button10, then reopens Form64.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        Dim i As Integer

        For i = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next

        For i = 0 To 100
            monstkota(i) = stkota(i)
        Next

        Form64.Close()
        Form64.Show()
    End Sub

    ''' <summary>
    ''' Asks before copying. Yes puts PictureBox1's image on the clipboard, and the True argument
    ''' keeps it there after the application exits.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Dim result As DialogResult
        result = MessageBox.Show("クリックボードにコピーしますか？", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If result = DialogResult.Yes Then
            With PictureBox1   'クリップボードに描画する
                If .Image IsNot Nothing Then
                    Clipboard.SetDataObject(.Image, True)
                End If
            End With
            MessageBox.Show("クリックボードにコピーしました。")
        End If
    End Sub

    ''' <summary>
    ''' Buttons 1 to 9 and Button11 each rebuild and redraw a whole set; Button11 maps to Mon10,
    ''' since Button10 is the hand-off to Form62.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Mon1()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Mon2()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Mon3()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        mon4()
    End Sub

    ''' <summary>
    ''' Declared before Button5's handler but wired to Mon6; the Handles clause decides which method
    ''' runs, not the order in the file.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Mon6()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Mon5()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Mon7()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Mon8()
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Mon9()
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Mon10()
    End Sub

    ''' <summary>
    ''' Reopens Form65 without refreshing the public copies.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        Form65.Close()
        Form65.Show()
    End Sub

    ''' <summary>
    ''' Redraws the current set with each answer appended after an "=", using su of 15 so long lines
    ''' wrap sooner. It then hides itself and switches the options to RadioButton5. Only stkota is
    ''' copied out; monst and mkota are redrawn, not regenerated.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim i As Integer
        For i = 0 To 100
            monstkota(i) = stkota(i)
        Next
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i) & "=" & mkota(i), 15)
        Next
        PictureBox1.Image = img
        Button12.Hide()
        RadioButton6.Checked = False
        RadioButton5.Checked = True
    End Sub

    ''' <summary>
    ''' Validates TextBox3 to TextBox8 before the hand-off to Form66. An empty box passes, and any
    ''' other must parse as a whole number from 1 to 10. The first failing box is cleared and
    ''' focused, and nothing is copied.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim n As Integer
        If TextBox3.Text <> "" Then
            ' When TryParse fails, n is 0, so n < 1 also holds; Or evaluates every operand, which
            ' gives the same result here.
            If Not Integer.TryParse(TextBox3.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        End If
        If TextBox4.Text <> "" Then
            If Not Integer.TryParse(TextBox4.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
        End If

        If TextBox5.Text <> "" Then
            If Not Integer.TryParse(TextBox5.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox5.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If
        End If
        If TextBox6.Text <> "" Then
            If Not Integer.TryParse(TextBox6.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox6.Text = ""
                TextBox6.Focus()
                Exit Sub
            End If
        End If
        If TextBox7.Text <> "" Then
            If Not Integer.TryParse(TextBox7.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox7.Text = ""
                TextBox7.Focus()
                Exit Sub
            End If
        End If
        If TextBox8.Text <> "" Then
            If Not Integer.TryParse(TextBox8.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox8.Text = ""
                TextBox8.Focus()
                Exit Sub
            End If
        End If

        Dim i As Integer
        For i = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next

        For i = 0 To 100
            monstkota(i) = stkota(i)
        Next

        Form66.Close()
        Form66.Show()

    End Sub

    ''' <summary>
    ''' Lets only the digits 0–9 and Backspace through to the six number boxes. Text pasted through
    ''' the context menu does not pass through this handler, so Button13 and Button14 still parse
    ''' and range-check.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress, TextBox5.KeyPress, TextBox6.KeyPress, TextBox7.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            'キーが数値ではなく、バックスペースでもない場合は無効
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same checks as Button13 but only for TextBox3 to TextBox6, followed by the hand-off to
    ''' Form67; TextBox7 and TextBox8 are not checked here.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim n As Integer
        If TextBox3.Text <> "" Then
            If Not Integer.TryParse(TextBox3.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        End If
        If TextBox4.Text <> "" Then
            If Not Integer.TryParse(TextBox4.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
        End If

        If TextBox5.Text <> "" Then
            If Not Integer.TryParse(TextBox5.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox5.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If
        End If
        If TextBox6.Text <> "" Then
            If Not Integer.TryParse(TextBox6.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox6.Text = ""
                TextBox6.Focus()
                Exit Sub
            End If
        End If


        Dim i As Integer
        For i = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next

        For i = 0 To 100
            monstkota(i) = stkota(i)
        Next

        Form67.Close()
        Form67.Show()

    End Sub

End Class
