' Form51's Gyou2 draws one marked-up string onto the form's graphics surface g, with automatic
' line wrapping. Each pass of its loop looks at the first character of st and chooses a branch by
' code character. Plain characters are drawn one at a time. Delimited segments for runs, roots,
' circled text and fractions are cut out of st and drawn in one pass. Every branch advances the x
' offset sx and the width count sa, then the same wrap test runs and the handled character is
' removed from the front of st. The fonts fnt, fnti, fntt and fntcc and the pen pen1b are shared
' members that the method uses but does not create, and the ver flag carries state from one branch
' to later ones within a single call.
Partial Public Class Form51
    ''**********************************
    ''選択１
    Public Sub Gyou2(ByVal xx As Integer, ByVal yy As Integer, ByVal st As String, ByVal su As Integer)
        ' Gyou2 draws st starting at (xx, yy). It reads inline codes one character at a time and
        ' wraps after about su full-width characters. sx is the x offset on the current line, and
        ' sa counts the width units placed on it.
        Dim sx, sa, changyou As Integer
        ' i counts the passes. i0 and i1 hold the start x of a √ bar in a fraction's top row and
        ' how many characters it spans, counted from the √ to the end of that row.
        Dim i, i0, i1 As Integer
        ' buf0 holds the index of a segment's closing delimiter, and a and b are inner loop
        ' counters. The stri variables are scratch x positions and offsets for fraction layout, d
        ' is a fraction bar's length, and tatemizo is the x where a root's overline starts.
        Dim stri, stri00, stri000, stri0, stri1, stri2, buf0, nn, a, b, d, tatemizo As Integer
        ' stx receives the text between delimiters, or a fraction's top row. sty is used for the
        ' blank padding and then for a fraction's bottom row.
        Dim stx, sty As String
        ' Visual Basic's = compares a Nothing string as equal to "", so a null st also returns
        ' here, before the scratch bitmap is created.
        If st = "" Then
            Exit Sub
        End If
        ' bmp1 is a scratch image used only for tall brackets. It is cleared to white each time, a
        ' bracket glyph is drawn on it, and it is then stretched onto g. The white fill therefore
        ' also paints over anything already inside the 50 by 200 target box.
        Dim bmp1 As Bitmap = New Bitmap(50, 100)    ''新しいBitmapオブジェクトを作成する
        Dim g1 As Graphics = Graphics.FromImage(bmp1)   ''ImageオブジェクトのGraphicsオブジェクトを作成する
        ' ver picks the vertical position of plain characters in a fraction's bottom row: yy + 11
        ' when False and yy + 15 when True.
        Dim ver As Boolean = False
        ' changyou is the fixed step added to yy at each wrap, so lines are 40 px apart whatever
        ' their content.
        changyou = 40   ''行間隔
        ' After this shift, yy is the baseline for the whole call. Fraction top rows are drawn at
        ' yy - 12, bottom rows at yy + 11, and fraction bars at yy + 13.
        yy = yy + 12
        sx = 0
        sa = 0
        ' The pass count is fixed from st.Length when the loop starts, and each pass removes at
        ' least one character at the end of the loop. Segment codes use up several characters in
        ' one pass, so they append blanks. This keeps st longer than the passes left, since
        ' Remove(0, 1) on an empty string throws. The extra blanks are drawn later as spaces and
        ' still advance sx and sa.
        For i = 1 To st.Length

            ' Þ and Ý only switch ver, and ver is read only when drawing the bottom row of a
            ' fraction. They draw nothing and take no width.
            If Strings.Left(st, 1) = "Þ" Then
                ver = True
            Else
                If Strings.Left(st, 1) = "Ý" Then
                    ver = False
                Else
                    ' Characters taken by this branch are drawn in fntcc at yy - 4 (yy - 6 + 2),
                    ' slightly above ordinary text. Each one counts as one unit in sa.
                    If Strings.Left(st, 1) >= "a" And Strings.Left(st, i) < "{" Then
                        g.DrawString(Strings.Left(st, 1), fntcc, Brushes.Black, xx + sx, yy - 6 + 2)
                        If Strings.Left(st, 1) = "m" Or Strings.Left(st, 1) = "w" Then
                            sx = sx + 22
                        Else
                            sx = sx + 15
                        End If
                        sa = sa + 1
                    Else
                        ' A "$" run works like this, for st = "$ab$c". Removing the opener and
                        ' padding gives "ab$c   ", where IndexOf finds the closer at 2, so stx =
                        ' "ab". Removing "ab" leaves "$c" followed by blanks, and the Remove at
                        ' the end of the loop drops that "$". The closer is required: without it
                        ' IndexOf returns -1 and Strings.Left raises an exception.
                        If Strings.Left(st, 1) = "$" Then
                            st = st.Remove(0, 1) + "   "
                            buf0 = st.IndexOf("$")
                            stx = Strings.Left(st, buf0)
                            sty = ""
                            ' The padding is two blanks longer than the run. Together with the
                            ' three blanks added above, the blanks added exceed the characters
                            ' removed, which keeps st longer than the passes still to come.
                            For a = 1 To stx.Length + 2 ''初期化
                                sty = sty + " "
                            Next a
                            st = st.Remove(0, buf0) + sty
                            ' The run is drawn as one string in fnti, on the baseline and 3 px to
                            ' the right.
                            g.DrawString(stx, fnti, Brushes.Black, xx + sx + 3, yy)
                            ' Runs in fnti advance 32 px per character, so "ab" moves sx by 64 and
                            ' sa by 2.
                            sx = sx + stx.Length * 32
                            sa = sa + stx.Length
                        Else
                            If Strings.Left(st, 1) = "Ò" Then
                                ' Ò and Ó draw a small 2 or 3 in fntt raised 12 px, as exponents.
                                ' Each takes 12 px and one unit.
                                g.DrawString("2", fntt, Brushes.Black, xx + sx + 3, yy - 12)
                                sx = sx + 12
                                sa = sa + 1
                            Else
                                If Strings.Left(st, 1) = "Ó" Then
                                    g.DrawString("3", fntt, Brushes.Black, xx + sx + 3, yy - 12)
                                    sx = sx + 12
                                    sa = sa + 1
                                Else
                                    If Strings.Left(st, 1) = "~" Then
                                        ' Unlike Ó, "~" and "¡" draw their digit on the baseline,
                                        ' not raised. Each still takes 12 px and one unit.
                                        g.DrawString("3", fntt, Brushes.Black, xx + sx + 3, yy)  ''立方
                                        sx = sx + 12
                                        sa = sa + 1
                                    Else
                                        If Strings.Left(st, 1) = "¡" Then
                                            g.DrawString("4", fntt, Brushes.Black, xx + sx + 3, yy)
                                            sx = sx + 12
                                            sa = sa + 1
                                        Else

                                            If Strings.Left(st, 1) = "Í" Then
                                                ' The bracket is drawn at -7 on the cleared bitmap,
                                                ' and DrawImage stretches the 50 by 100 image into a
                                                ' 50 by 200 box. This gives a parenthesis twice the
                                                ' normal height, starting 12 px above the baseline.
                                                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                                                g1.DrawString("(", fnt, Brushes.Black, -7, 0)
                                                ' Only 11 px is added to sx even though the image is
                                                ' 50 px wide. Glyphs drawn later land on top of the
                                                ' white area to the right of the bracket.
                                                g.DrawImage(bmp1, xx + sx + 5, yy - 12, 50, 200)
                                                sx = sx + 11
                                                sa = sa + 1
                                            Else
                                                ' The closing parenthesis is drawn at -4 and placed
                                                ' 3 px right. It advances 14 - 5 + 3 = 12 px, one
                                                ' more than the opening one.
                                                If Strings.Left(st, 1) = "Ì" Then
                                                    g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                                                    g1.DrawString(")", fnt, Brushes.Black, -4, 0)
                                                    g.DrawImage(bmp1, xx + sx + 3, yy - 12, 50, 200)
                                                    sx = sx + 14 - 5 + 3
                                                    sa = sa + 1
                                                Else
                                                    ' Ú and Ù repeat the parenthesis handling with
                                                    ' braces, using the same offsets and advances: 11 px
                                                    ' for the opener and 12 px for the closer.
                                                    If Strings.Left(st, 1) = "Ú" Then
                                                        g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                                                        g1.DrawString("{", fnt, Brushes.Black, -7, 0)
                                                        g.DrawImage(bmp1, xx + sx + 5, yy - 12, 50, 200)
                                                        sx = sx + 11
                                                        sa = sa + 1
                                                    Else
                                                        If Strings.Left(st, 1) = "Ù" Then
                                                            g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                                                            g1.DrawString("}", fnt, Brushes.Black, -4, 0)
                                                            g.DrawImage(bmp1, xx + sx + 3, yy - 12, 50, 200)
                                                            sx = sx + 14 - 5 + 3
                                                            sa = sa + 1
                                                        Else
                                                            ' "&" marks a square root. The text up to the next
                                                            ' "&" is cut out exactly as a "$" run is. A √ is
                                                            ' drawn and sx moves 22 px, then the contents are
                                                            ' laid out one character at a time so that each can
                                                            ' have its own width.
                                                            If Strings.Left(st, 1) = "&" Then  ''√
                                                                st = st.Remove(0, 1) + "   "
                                                                buf0 = st.IndexOf("&")
                                                                stx = Strings.Left(st, buf0)
                                                                sty = ""
                                                                For a = 1 To stx.Length + 2 ''初期化
                                                                    sty = sty + " "
                                                                Next a
                                                                st = st.Remove(0, buf0) + sty
                                                                g.DrawString("√", fnt, Brushes.Black, xx + sx + 3, yy)
                                                                sx = sx + 22
                                                                ' tatemizo keeps the x just after the √ sign, so the
                                                                ' overline starts over the contents and not over the
                                                                ' sign.
                                                                tatemizo = sx
                                                                ' For "&x2&", the √ adds 22 px and x adds 15 px. The
                                                                ' 2 falls to the fnt branch, where the range test
                                                                ' decides whether it adds 14 or 28 px. Every
                                                                ' character adds one unit to sa.
                                                                For a = 1 To stx.Length
                                                                    If Strings.Left(stx, 1) >= "a" And Strings.Left(stx, i) < "{" Then
                                                                        g.DrawString(Strings.Left(stx, 1), fntcc, Brushes.Black, xx + sx, yy - 6 + 2)
                                                                        If Strings.Left(stx, 1) = "m" Or Strings.Left(stx, 1) = "w" Then
                                                                            sx = sx + 22
                                                                        Else
                                                                            sx = sx + 15
                                                                        End If
                                                                        sa = sa + 1
                                                                    Else
                                                                        ' Inside a root, "^" draws a small 2 on the baseline
                                                                        ' and takes 12 px.
                                                                        If Strings.Left(stx, 1) = "^" Then
                                                                            g.DrawString("2", fntt, Brushes.Black, xx + sx + 3, yy)
                                                                            sx = sx + 12
                                                                            sa = sa + 1
                                                                        Else
                                                                            g.DrawString(Strings.Left(stx, 1), fnt, Brushes.Black, xx + sx, yy)
                                                                            If Strings.Left(stx, 1) >= "(" And Strings.Left(stx, i) < ":" Then
                                                                                sx = sx + 14
                                                                                sa = sa + 1
                                                                            Else
                                                                                sx = sx + 28
                                                                                sa = sa + 1
                                                                            End If
                                                                        End If
                                                                    End If
                                                                    ' Dropping the first character of stx keeps
                                                                    ' Strings.Left(stx, 1) on the current character. The
                                                                    ' pass count was fixed from the original length.
                                                                    stx = stx.Remove(0, 1)
                                                                Next a
                                                                ' The overline is drawn after the contents, so its
                                                                ' right end is the final sx. It sits at yy + 1.
                                                                g.DrawLine(pen1b, xx + tatemizo, yy + 1, xx + sx, yy + 1)
                                                            Else
                                                                ' An "@" run is drawn in fnt as one string. It is
                                                                ' cut out like a "$" run but advances only 16 px per
                                                                ' character.
                                                                If Strings.Left(st, 1) = "@" Then  ''●
                                                                    st = st.Remove(0, 1) + "   " ''大型
                                                                    buf0 = st.IndexOf("@")
                                                                    stx = Strings.Left(st, buf0)
                                                                    sty = ""
                                                                    For a = 1 To stx.Length + 2 ''初期化
                                                                        sty = sty + " "
                                                                    Next a
                                                                    st = st.Remove(0, buf0) + sty
                                                                    g.DrawString(stx, fnt, Brushes.Black, xx + sx + 3, yy)
                                                                    sx = sx + stx.Length * 16
                                                                    sa = sa + stx.Length
                                                                Else
                                                                    ' A "¢" run is drawn in fnt at 16 px per character.
                                                                    ' An arc is added above it: DrawArc starting at 185
                                                                    ' degrees and sweeping 170 degrees traces the upper
                                                                    ' half of an ellipse.
                                                                    If Strings.Left(st, 1) = "¢" Then  ''【】
                                                                        st = st.Remove(0, 1) + "   " ''大型
                                                                        buf0 = st.IndexOf("¢")
                                                                        stx = Strings.Left(st, buf0)
                                                                        sty = ""
                                                                        For a = 1 To stx.Length + 2 ''初期化
                                                                            sty = sty + " "
                                                                        Next a
                                                                        st = st.Remove(0, buf0) + sty
                                                                        g.DrawString(stx, fnt, Brushes.Black, xx + sx + 3, yy)
                                                                        ' The arc is 24 px wide for a two-character run and
                                                                        ' 36 px for any other length. A longer run therefore
                                                                        ' gets an arc shorter than its text.
                                                                        If stx.Length = 2 Then
                                                                            g.DrawArc(pen1b, xx + sx + 8, yy - 2, 24, 10, 185, 170)
                                                                        Else
                                                                            g.DrawArc(pen1b, xx + sx + 8, yy - 2, 36, 10, 185, 170)
                                                                        End If
                                                                        sx = sx + stx.Length * 16
                                                                        sa = sa + stx.Length
                                                                    Else
                                                                        ' ± is built by stacking a "+" 2 px above the
                                                                        ' baseline and a "-" 8 px below it. It takes 17 px
                                                                        ' and one unit.
                                                                        If Strings.Left(st, 1) = "Æ" Then  ''±
                                                                            g.DrawString("+", fnt, Brushes.Black, xx + sx + 3, yy - 2)
                                                                            g.DrawString("-", fnt, Brushes.Black, xx + sx + 3, yy + 8)
                                                                            sx = sx + 17
                                                                            sa = sa + 1
                                                                        Else
                                                                            ' At the top level, "^" also draws a small 2 on the
                                                                            ' baseline and takes 12 px.
                                                                            If Strings.Left(st, 1) = "^" Then
                                                                                g.DrawString("2", fntt, Brushes.Black, xx + sx + 3, yy)
                                                                                sx = sx + 12
                                                                                sa = sa + 1
                                                                            Else
                                                                                If Strings.Left(st, 1) = "Ò" Then
                                                                                    g.DrawString("2", fntt, Brushes.Black, xx + sx + 3, yy - 12)
                                                                                    sx = sx + 12
                                                                                    sa = sa + 1
                                                                                Else
                                                                                    If Strings.Left(st, 1) = "Ó" Then
                                                                                        g.DrawString("3", fntt, Brushes.Black, xx + sx + 3, yy - 12)
                                                                                        sx = sx + 12
                                                                                        sa = sa + 1
                                                                                    Else
                                                                                        ' A fraction is written "#top/bottom#". For "#3/4#",
                                                                                        ' the first cut leaves "3/4#" plus blanks, so stx =
                                                                                        ' "3". Removing "3/" leaves "4#", so sty = "4".
                                                                                        ' After the next removal, st starts with the closing
                                                                                        ' "#", which the Remove at the end of the loop
                                                                                        ' drops. Both "/" and the closing "#" are required,
                                                                                        ' or Strings.Left gets -1 and raises an exception.
                                                                                        If Strings.Left(st, 1) = "#" Then
                                                                                            st = st.Remove(0, 1) + "  " ''分数
                                                                                            buf0 = st.IndexOf("/")
                                                                                            stx = Strings.Left(st, buf0)
                                                                                            st = st.Remove(0, buf0 + 1) + "                   　  "
                                                                                            buf0 = st.IndexOf("#")
                                                                                            sty = Strings.Left(st, buf0)
                                                                                            st = st.Remove(0, buf0) + "                    　 "
                                                                                            ' Every fraction, including the special cases below,
                                                                                            ' starts with a 2 px gap.
                                                                                            sx = sx + 2
                                                                                            ' A top row of exactly "0" is drawn as a single 0 on
                                                                                            ' the baseline, and the bottom row is not drawn. It
                                                                                            ' takes 15 px and one unit.
                                                                                            If stx = "0" Then

                                                                                                g.DrawString("0", fnt, Brushes.Black, xx + sx, yy)  ''分母
                                                                                                sx = sx + 15
                                                                                                sa = sa + 1
                                                                                            Else

                                                                                                ' When the bottom row is exactly "1", only the top
                                                                                                ' row is drawn, on the baseline, at 15 px per
                                                                                                ' character. For example, "#12/1#" shows 12 and
                                                                                                ' advances 30 px.
                                                                                                If sty = "1" Then
                                                                                                    '仮分数
                                                                                                    g.DrawString(stx, fnt, Brushes.Black, xx + sx, yy)  ''分母
                                                                                                    sx = sx + stx.Length * 15
                                                                                                    sa = sa + stx.ToString.Length
                                                                                                Else
                                                                                                    ''帯分数
                                                                                                    If stx.ToString.Length < sty.ToString.Length Then
                                                                                                        ''－
                                                                                                        stri = (sty.ToString.Length - stx.ToString.Length) * 7
                                                                                                        ' This branch handles a top row shorter than the
                                                                                                        ' bottom row. stri shifts the top row right by 7 px
                                                                                                        ' for each missing character, which centres it. For
                                                                                                        ' example, top "1" over bottom "23" gives stri = 7.
                                                                                                        ' stri0 walks x along the top row, starting 5 px in.
                                                                                                        stri0 = xx + sx + 5
                                                                                                        stri1 = 0
                                                                                                        stri00 = 0
                                                                                                        stri2 = 0
                                                                                                        nn = 0
                                                                                                        stri000 = 0
                                                                                                        ' The top row is drawn one character at a time at yy
                                                                                                        ' - 12. The steps are 14 px for most characters, 17
                                                                                                        ' px after a √, and 10 px after a "^" superscript.
                                                                                                        For b = 0 To stx.Length - 1
                                                                                                            ' At a √, the sign is drawn and stri1 is set to 6,
                                                                                                            ' which marks that a bar is needed. nn = 2 is left
                                                                                                            ' for the bottom row's offset, but this branch never
                                                                                                            ' adds nn to the bottom row.
                                                                                                            If stx.Substring(b, 1) = "√" Then
                                                                                                                g.DrawString("√", fnt, Brushes.Black, stri0 + stri, yy - 12)
                                                                                                                stri00 = stri0 + 15 + 5
                                                                                                                stri0 = stri0 + 15 + 2
                                                                                                                stri1 = 6
                                                                                                                nn = 2
                                                                                                                ' i0 is the x just after the sign, where the bar
                                                                                                                ' starts. i1 counts the characters from the √ to the
                                                                                                                ' end of the top row, the sign included. The bar's
                                                                                                                ' default end, i0 + 15 * i1 - 7, follows from these.
                                                                                                                i0 = stri0
                                                                                                                i1 = stx.Length - stx.IndexOf("√")
                                                                                                            Else
                                                                                                                ' In the top row, ± is stacked around yy - 12, with
                                                                                                                ' "+" at yy - 14 and "-" at yy - 4, and takes 14 px.
                                                                                                                If stx.Substring(b, 1) = "Æ" Then
                                                                                                                    g.DrawString("+", fnt, Brushes.Black, stri0 + stri, yy - 14)
                                                                                                                    g.DrawString("-", fnt, Brushes.Black, stri0 + stri, yy - 4)
                                                                                                                    stri0 = stri0 + 14
                                                                                                                Else
                                                                                                                    ' A "^" in the top row draws a small 2 4 px right at
                                                                                                                    ' yy - 12 and takes 10 px.
                                                                                                                    If stx.Substring(b, 1) = "^" Then
                                                                                                                        g.DrawString("2", fntt, Brushes.Black, stri0 + stri + 4, yy - 12)
                                                                                                                        stri0 = stri0 + 10
                                                                                                                    Else
                                                                                                                        ' Only the letters a to z switch to fntcc, drawn 3
                                                                                                                        ' px higher than the other top-row characters.
                                                                                                                        If stx.Substring(b, 1) >= "a" And stx.Substring(b, 1) <= "z" Then
                                                                                                                            g.DrawString(stx.Substring(b, 1), fntcc, Brushes.Black, stri0 + stri, yy - 12 - 5 + 2)
                                                                                                                        Else
                                                                                                                            g.DrawString(stx.Substring(b, 1), fnt, Brushes.Black, stri0 + stri, yy - 12)
                                                                                                                        End If
                                                                                                                        stri0 = stri0 + 14
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' Once a √ has been seen, each later "+" or "-"
                                                                                                                ' moves stri000 back to 5 px right of that sign. So
                                                                                                                ' the bar stops at the last such sign instead of
                                                                                                                ' covering the rest of the row. For example, √3+1
                                                                                                                ' ends the bar just before the 1.
                                                                                                                If stri1 = 6 Then
                                                                                                                    If stx.Substring(b, 1) = "+" Or stx.Substring(b, 1) = "-" Then
                                                                                                                        stri000 = stri0 + 5 - 14
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next b
                                                                                                        ' The bar over a root in the top row is drawn only
                                                                                                        ' when the row contains a √. It is drawn at yy - 11
                                                                                                        ' and shifted by stri like the glyphs under it. It
                                                                                                        ' ends at stri000 when a sign set it, and at the
                                                                                                        ' computed default otherwise.
                                                                                                        If stx.IndexOf("√") >= 0 Then
                                                                                                            g.DrawLine(pen1b, i0 + stri, yy - 11, If(stri000 > 0, stri000, i0 + 15 * i1 - 7) + stri, yy - 11)
                                                                                                        End If
                                                                                                        ' The bottom row is drawn on a 15 px grid from xx +
                                                                                                        ' sx + 5, with no centring shift because it is the
                                                                                                        ' longer row here. Plain characters go at yy + 11,
                                                                                                        ' and letters in fntcc are raised 3 px from that.
                                                                                                        For b = 0 To sty.Length - 1
                                                                                                            If sty.Substring(b, 1) >= "a" And sty.Substring(b, 1) <= "z" Then
                                                                                                                g.DrawString(sty.Substring(b, 1), fntcc, Brushes.Black, xx + sx + 5 + 15 * b, 23 + yy - 12 - 5 + 2)
                                                                                                            Else
                                                                                                                If sty.Substring(b, 1) = "^" Then
                                                                                                                    ' A "^" in the bottom row draws a small 2 at yy +
                                                                                                                    ' 13.
                                                                                                                    g.DrawString("2", fntt, Brushes.Black, xx + sx + 5 + 15 * b, 23 + yy - 12 + 2)
                                                                                                                Else
                                                                                                                    If sty.Substring(b, 1) = "ß" Then
                                                                                                                        g.DrawString("√", fnt, Brushes.Black, xx + sx + 5 + 15 * b, 23 + yy - 8)
                                                                                                                        ' ß and á draw a √ in the bottom row with a 10 or 25
                                                                                                                        ' px bar. They also set ver to True, which lowers
                                                                                                                        ' every later plain bottom character by 4 px for the
                                                                                                                        ' rest of this call, including later fractions,
                                                                                                                        ' until a "Ý" resets it.
                                                                                                                        ver = True
                                                                                                                        g.DrawLine(pen1b, xx + sx + 15 + 15 * (b + 1), 25 + yy - 9, xx + sx + 15 + 15 * (b + 1) + 10, 25 + yy - 9)
                                                                                                                    Else
                                                                                                                        If sty.Substring(b, 1) = "á" Then
                                                                                                                            g.DrawString("√", fnt, Brushes.Black, xx + sx + 5 + 15 * b, 23 + yy - 8)
                                                                                                                            ver = True
                                                                                                                            g.DrawLine(pen1b, xx + sx + 15 + 15 * (b + 1), 25 + yy - 9, xx + sx + 15 + 15 * (b + 1) + 25, 25 + yy - 9)
                                                                                                                        Else
                                                                                                                            ' With ver False, a plain bottom character is drawn
                                                                                                                            ' at yy + 11. With ver True, it is drawn 4 px lower.
                                                                                                                            If ver = False Then
                                                                                                                                g.DrawString(sty.Substring(b, 1), fnt, Brushes.Black, xx + sx + 5 + 15 * b, 23 + yy - 12)
                                                                                                                                g.DrawString(sty.Substring(b, 1), fnt, Brushes.Black, xx + sx + 5 + 15 * b, 23 + yy - 12)
                                                                                                                            Else
                                                                                                                                g.DrawString(sty.Substring(b, 1), fnt, Brushes.Black, xx + sx + 5 + 15 * b, 23 + yy - 8)
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next b
                                                                                                        ' The bar length comes from the longer bottom row at
                                                                                                        ' 13 px per character. For top "1" over bottom "23",
                                                                                                        ' d = 31.
                                                                                                        d = sty.ToString.Length * 13 + 5
                                                                                                        ' The bar runs at yy + 13, from xx + sx + 5 to xx +
                                                                                                        ' sx + d + 13. For d = 31 it is 39 px long.
                                                                                                        g.DrawLine(pen1b, xx + sx + 5, 25 + yy - 12, xx + sx + d + 13, 25 + yy - 12)
                                                                                                        ' sx moves past the fraction by d + 12 px, which is
                                                                                                        ' 43 px for the example above, plus the 2 px gap
                                                                                                        ' added earlier.
                                                                                                        sx = sx + d + 7 + 5
                                                                                                        ' The fraction counts as its longer row's length
                                                                                                        ' plus one unit. For a two-character bottom row that
                                                                                                        ' is 3.
                                                                                                        sa = sa + sty.ToString.Length + 1
                                                                                                    Else
                                                                                                        '－
                                                                                                        stri = (stx.ToString.Length - sty.ToString.Length) * 7
                                                                                                        ' This branch handles a top row at least as long as
                                                                                                        ' the bottom row. stri now shifts the bottom row
                                                                                                        ' right by 7 px for each missing character, and the
                                                                                                        ' top row is drawn unshifted. For "#3/4#", stri = 0.
                                                                                                        stri0 = xx + sx + 5
                                                                                                        stri1 = 0
                                                                                                        stri00 = 0
                                                                                                        stri2 = 0
                                                                                                        nn = 0
                                                                                                        stri000 = 0
                                                                                                        ' The top row uses the same steps as in the other
                                                                                                        ' branch (14, 17 after √, 10 after "^"). The
                                                                                                        ' difference is that x positions are not offset by
                                                                                                        ' stri.
                                                                                                        For b = 0 To stx.Length - 1
                                                                                                            If stx.Substring(b, 1) = "√" Then
                                                                                                                ' After a √, the bar will start at stri00, 20 px
                                                                                                                ' past the sign. stri1 = 6 widens the fraction bar
                                                                                                                ' and the advance, and nn = 2 shifts the bottom row
                                                                                                                ' right.
                                                                                                                g.DrawString("√", fnt, Brushes.Black, stri0, yy - 12)
                                                                                                                stri00 = stri0 + 15 + 5
                                                                                                                stri0 = stri0 + 15 + 2
                                                                                                                stri1 = 6
                                                                                                                nn = 2
                                                                                                            Else
                                                                                                                If stx.Substring(b, 1) = "Æ" Then
                                                                                                                    g.DrawString("+", fnt, Brushes.Black, stri0, yy - 14)
                                                                                                                    g.DrawString("-", fnt, Brushes.Black, stri0, yy - 4)
                                                                                                                    stri0 = stri0 + 14
                                                                                                                Else
                                                                                                                    If stx.Substring(b, 1) = "^" Then
                                                                                                                        g.DrawString("2", fntt, Brushes.Black, stri0 + 4, yy - 12)
                                                                                                                        stri0 = stri0 + 10
                                                                                                                    Else
                                                                                                                        If stx.Substring(b, 1) >= "a" And stx.Substring(b, 1) <= "z" Then
                                                                                                                            ' Here letters are drawn at yy - 17, 2 px higher
                                                                                                                            ' than in the shorter-top branch.
                                                                                                                            g.DrawString(stx.Substring(b, 1), fntcc, Brushes.Black, stri0, yy - 12 - 5)
                                                                                                                        Else
                                                                                                                            g.DrawString(stx.Substring(b, 1), fnt, Brushes.Black, stri0, yy - 12)
                                                                                                                        End If
                                                                                                                        stri0 = stri0 + 14
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If stri1 = 6 Then
                                                                                                                    If stx.Substring(b, 1) = "+" Or stx.Substring(b, 1) = "-" Then
                                                                                                                        stri000 = stri0 + 5 - 14
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next b
                                                                                                        ' The bar over a root in the top row ends at stri000
                                                                                                        ' when a "+" or "-" after the √ set it to a point
                                                                                                        ' before the row's end. Otherwise it runs to 5 px
                                                                                                        ' past the last top character.
                                                                                                        If stri1 = 6 Then
                                                                                                            stri2 = stri0 + 5
                                                                                                            If stri2 > stri000 And stri000 > 0 Then
                                                                                                                g.DrawLine(pen1b, stri00, yy - 11, stri000, yy - 11)
                                                                                                            Else
                                                                                                                g.DrawLine(pen1b, stri00, yy - 11, stri2, yy - 11)
                                                                                                            End If
                                                                                                        End If
                                                                                                        ' The bottom row is placed at xx + sx + 5 + stri +
                                                                                                        ' nn + 15 * b. This centres it under the longer top
                                                                                                        ' row and moves it 2 px further right when the top
                                                                                                        ' row holds a √.
                                                                                                        For b = 0 To sty.Length - 1
                                                                                                            If sty.Substring(b, 1) >= "a" And sty.Substring(b, 1) <= "z" Then
                                                                                                                g.DrawString(sty.Substring(b, 1), fntcc, Brushes.Black, xx + sx + 5 + stri + nn + 15 * b, 23 + yy - 12 - 5 + 2)
                                                                                                            Else
                                                                                                                If sty.Substring(b, 1) = "^" Then
                                                                                                                    g.DrawString("2", fntt, Brushes.Black, xx + sx + 5 + stri + nn + 15 * b, 23 + yy - 12 + 2)
                                                                                                                Else
                                                                                                                    If sty.Substring(b, 1) = "ß" Then
                                                                                                                        g.DrawString("√", fnt, Brushes.Black, xx + sx + 5 + stri + nn + 15 * b, 23 + yy - 8)
                                                                                                                        ver = True
                                                                                                                        g.DrawLine(pen1b, xx + sx + 15 + stri + nn + 15 * (b + 1), 25 + yy - 9, xx + sx + 15 + stri + nn + 15 * (b + 1) + 10, 25 + yy - 9)
                                                                                                                    Else
                                                                                                                        If sty.Substring(b, 1) = "á" Then
                                                                                                                            g.DrawString("√", fnt, Brushes.Black, xx + sx + 5 + stri + nn + 15 * b, 23 + yy - 8)
                                                                                                                            ver = True
                                                                                                                            g.DrawLine(pen1b, xx + sx + 15 + stri + nn + 15 * (b + 1), 25 + yy - 9, xx + sx + 15 + stri + nn + 15 * (b + 1) + 25, 25 + yy - 9)
                                                                                                                        Else
                                                                                                                            If ver = False Then
                                                                                                                                g.DrawString(sty.Substring(b, 1), fnt, Brushes.Black, xx + sx + 5 + stri + nn + 15 * b, 23 + yy - 12)
                                                                                                                            Else
                                                                                                                                g.DrawString(sty.Substring(b, 1), fnt, Brushes.Black, xx + sx + 5 + stri + nn + 15 * b, 23 + yy - 8)
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next b
                                                                                                        ' The bar length now comes from the top row at 14 px
                                                                                                        ' per character. For "#3/4#", d = 19, and the bar
                                                                                                        ' runs from xx + sx + 5 to xx + sx + 26.
                                                                                                        d = stx.ToString.Length * 14 + 5
                                                                                                        g.DrawLine(pen1b, xx + sx + 5, 25 + yy - 12, xx + sx + d + 7 + stri1, 25 + yy - 12)
                                                                                                        ' The advance is d + 7 + stri1. For "#3/4#" that is
                                                                                                        ' 26 px, plus the 2 px gap, so 28 px for the whole
                                                                                                        ' fraction. A √ in the top row adds 6 px more.
                                                                                                        sx = sx + d + 7 + 5 + stri1 - 5
                                                                                                        ' The fraction counts as the top row's length plus
                                                                                                        ' one unit. "#3/4#" adds 2 to sa.
                                                                                                        sa = sa + stx.ToString.Length + 1
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        Else
                                                                                            ' Any character not matched above is drawn in fnt on
                                                                                            ' the baseline.
                                                                                            g.DrawString(Strings.Left(st, 1), fnt, Brushes.Black, xx + sx, yy)
                                                                                            ' A character whose Length equals its LenB value is
                                                                                            ' treated as half width: 14 px and one unit.
                                                                                            ' Otherwise it takes 28 px and two units.
                                                                                            If Strings.Left(st, 1).Length = LenB(Strings.Left(st, 1)) Then ''半角か全角かの判定
                                                                                                sx = sx + 14 ''半角時文字間隔
                                                                                                sa = sa + 1
                                                                                            Else
                                                                                                ' The degree sign takes the full-width path for sa
                                                                                                ' (two units) but advances only 12 px.
                                                                                                If Strings.Left(st, 1) = "°" Then
                                                                                                    sx = sx + 12
                                                                                                Else
                                                                                                    sx = sx + 28 ''全角時文字間隔
                                                                                                End If
                                                                                                sa = sa + 2
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If ''文字表示
            ' Wrapping is checked after a character is drawn, so the character that crosses the
            ' limit stays on the current line. sa counts half-width units, with full-width
            ' characters adding 2. With su = 20 the line breaks at 40 units or once sx passes 540
            ' px.
            If sa >= su * 2 Or sx > 27 * su Then ''行末
                ' If the next character is a period or comma, it is drawn at the end of this line
                ' rather than starting the next one. Appending a blank and removing the current
                ' character here leaves the punctuation at the front, so the Remove after the wrap
                ' drops it. For example, "字。次" leaves "次 " for the next pass.
                If Mid(st, 2, 1) = "。" Or Mid(st, 2, 1) = "，" Or Mid(st, 2, 1) = "," Or Mid(st, 2, 1) = "｡" Then
                    g.DrawString(Mid(st, 2, 1), fnt, Brushes.Black, xx + sx, yy)
                    st = st + " "
                    st = st.Remove(0, 1)
                End If
                i0 = sx
                sa = 0
                ' Each wrap moves down 40 px and resets sx and sa. The 12 px baseline offset is
                ' applied only once, at the start.
                yy = yy + changyou
                sx = 0
            End If
            ' This drops the character just handled. After a segment, it drops the closing
            ' delimiter that was left at the front. Because every pass removes at least this one
            ' character, the loop always moves forward.
            st = st.Remove(0, 1)
        Next i

        ' g1 is disposed before bmp1 because g1 draws onto that bitmap. Neither is disposed if an
        ' exception is raised earlier in the loop.
        g1.Dispose()
        bmp1.Dispose()
    End Sub
    ''************************************************

End Class
