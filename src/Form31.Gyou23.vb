' Lays out a marked-up string as rows of mathematical text on the form's g3 surface, and
' separately computes the least common multiple of two integers. Gyou23 walks the string one
' leading character at a time, keeping a pixel advance and a width count for the current row.
' Single marker characters draw special glyphs such as ±, small digits and stretched brackets.
' Paired delimiters wrap multi-character sections such as roots, arced text and p/q fractions,
' which are consumed in a single pass. When the count or advance passes the limit set by su,
' drawing moves to a new row 40 px lower; Smallbai uses only its own locals and shares no state
' with Gyou23.
Partial Public Class Form31
    ''' <summary>
    ''' xx and yy give the pixel origin of the first row. yy is shifted down here and again at each
    ''' wrap, but it is ByVal like st, so the caller's values never change. st is consumed from its
    ''' front as the loop runs.
    ''' </summary>
    Sub Gyou23(xx As Integer, yy As Integer, st As String, su As Integer)
        'su 1行最大文字数
        Dim bmp1 As New Bitmap(50, 100)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        ' xs holds the text of a delimited section and s the run of spaces built to pad st after
        ' it. p and q hold the numerator and denominator texts of a # fraction.
        Dim xs As String
        Dim p, q, s As String

        ' a is the pixel advance from xx on the current row and b the width count checked against
        ' su. c is the row pitch and e a delimiter index. f, h, i, j, k, l, m and n hold fraction
        ' layout values and are reset for each fraction. o marks where an & root's overline
        ' starts.
        Dim a, b, c, d, e, f, h, i, j, k, l, m, n, o As Integer
        ' ver is local, so every call starts with it False. It chooses between two heights for
        ' plain denominator characters.
        Dim ver As Boolean


        ' c is the pitch added to yy each time a row wraps.
        c = 40
        ' yy moves 12 px down at once so that the numerator row and the raised glyphs, which are
        ' drawn at yy - 12, land on the caller's yy.
        yy = 12 + yy
        ' a and b start the first row at 0 and are reset together whenever a row wraps.
        a = 0
        b = 0
        ' The For bound is read once when the loop starts, so the loop runs exactly as many times
        ' as st had characters on entry. Each pass handles the character at the front of st and
        ' removes it at the bottom. A section that swallows several characters in one pass appends
        ' spaces to st, so the passes left over still find a character to remove. Those spaces
        ' then go through the plain-character branch as blanks.
        For x = 1 To st.Length
            ' "Þ" and "Ý" draw nothing and move a by nothing. They only switch ver, which lowers
            ' the digits of later fraction denominators.
            If Strings.Left(st, 1) = "Þ" Then
                ver = True
            Else
                If Strings.Left(st, 1) = "Ý" Then
                    ver = False
                Else
                    ' A character sorting at or after "a" that also passes the "{" test is drawn
                    ' in fntcc, 4 px above the row. m and w advance 22 px and any other such
                    ' character 15 px; each counts 1 toward b.
                    If Strings.Left(st, 1) >= "a" And Strings.Left(st, x) < "{" Then
                        g3.DrawString(Strings.Left(st, 1), fntcc, Brushes.Black, xx + a, yy - 6 + 2)

                        If Strings.Left(st, 1) = "m" Or Strings.Left(st, 1) = "w" Then
                            a = a + 22
                        Else
                            a = a + 15
                        End If
                        b += 1
                    Else
                        ' For $text$, the opening $ is dropped and three spaces are appended. e
                        ' then finds the closing $ and xs takes the text between. Removing that
                        ' text leaves the closing $ at the front for the Remove at the bottom of
                        ' the loop. If the closing $ is missing, IndexOf returns -1 and
                        ' Strings.Left rejects the negative length, so every opener needs a
                        ' closer.
                        If Strings.Left(st, 1) = "$" Then
                            st = st.Remove(0, 1) + "   "
                            e = st.IndexOf("$")
                            xs = Strings.Left(st, e)
                            s = ""
                            ' s holds xs.Length + 2 spaces, one for each character the section
                            ' occupies including both delimiters. For $ab$, four characters go in
                            ' one pass and 3 + 4 spaces are appended, which covers the 3 passes
                            ' left over.
                            For y = 1 To xs.Length + 2
                                s += " "
                            Next
                            st = st.Remove(0, e) + s
                            ' A "$" section is drawn on g3 in fnti, and takes 32 px per
                            ' character.
                            g3.DrawString(xs, fnti, Brushes.Black, xx + a + 3, yy)
                            a = a + (xs.Length * 32)
                            b += xs.Length
                        Else

                            ' "Ò" and "Ó" draw a raised 2 or 3, 12 px above the line.
                            If Strings.Left(st, 1) = "Ò" Then
                                g3.DrawString("2", fntt, Brushes.Black, xx + a + 3, yy - 12)
                                a = a + 12
                                b += 1
                            Else
                                If Strings.Left(st, 1) = "Ó" Then
                                    g3.DrawString("3", fntt, Brushes.Black, xx + a + 3, yy - 12)
                                    a = a + 12
                                    b += 1
                                Else
                                    ' ~ and ¡ draw a 3 or a 4 in fntt on the row itself, not
                                    ' raised. Each takes 12 px and counts 1.
                                    If Strings.Left(st, 1) = "~" Then
                                        g3.DrawString("3", fntt, Brushes.Black, xx + a + 3, yy)
                                        a = a + 12
                                        b += 1
                                    Else
                                        If Strings.Left(st, 1) = "¡" Then
                                            g3.DrawString("4", fntt, Brushes.Black, xx + a + 3, yy)
                                            a = a + 12
                                            b += 1
                                        Else
                                            ' The bracket ( goes through the scratch bitmap. The
                                            ' bitmap is cleared to white and the glyph is drawn at
                                            ' x = -7. The whole 50x100 image is then stretched
                                            ' onto g3 at 50x200, starting 12 px above the row.
                                            ' Clearing first matters because bmp1 is reused by
                                            ' every bracket in the same call; without it, earlier
                                            ' glyphs would reappear.
                                            If Strings.Left(st, 1) = "Í" Then
                                                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                                                g1.DrawString("(", fnt, Brushes.Black, -7, 0)
                                                g3.DrawImage(bmp1, xx + a + 5, yy - 12, 50, 200)
                                                a = a + 11
                                                b += 1
                                            Else
                                                ' The closing ) is drawn at x = -4 in the bitmap. It
                                                ' advances 14 - 5 + 3 = 12 px, which is one more
                                                ' than an opening bracket.
                                                If Strings.Left(st, 1) = "Ì" Then
                                                    g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                                                    g1.DrawString(")", fnt, Brushes.Black, -4, 0)
                                                    g3.DrawImage(bmp1, xx + a + 3, yy - 12, 50, 200)
                                                    a = a + 14 - 5 + 3
                                                    b += 1
                                                Else
                                                    ' Ú and Ù repeat the bracket method for { and },
                                                    ' using the same offsets and advances as ( and ).
                                                    If Strings.Left(st, 1) = "Ú" Then
                                                        g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                                                        g1.DrawString("{", fnt, Brushes.Black, -7, 0)
                                                        g3.DrawImage(bmp1, xx + a + 5, yy - 12, 50, 200)
                                                        a = a + 11
                                                        b += 1
                                                    Else
                                                        If Strings.Left(st, 1) = "Ù" Then
                                                            g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                                                            g1.DrawString("}", fnt, Brushes.Black, -4, 0)
                                                            g3.DrawImage(bmp1, xx + a + 3, yy - 12, 50, 200)
                                                            a = a + 14 - 5 + 3
                                                            b += 1
                                                        Else
                                                            ' &text& draws a 22 px root sign, then each
                                                            ' character of text inline, then an overline 1 px
                                                            ' below yy. The front of st is consumed and padded
                                                            ' in the same way as for a $ section.
                                                            If Strings.Left(st, 1) = "&" Then
                                                                st = st.Remove(0, 1) + "   "
                                                                e = st.IndexOf("&")
                                                                xs = Strings.Left(st, e)
                                                                s = ""
                                                                For y = 1 To xs.Length + 2
                                                                    s += " "
                                                                Next
                                                                st = st.Remove(0, e) + s
                                                                g3.DrawString("√", fnt, Brushes.Black, xx + a + 3, yy)
                                                                a = a + 22
                                                                ' o saves the advance just after the root sign, so
                                                                ' the overline begins over the first character under
                                                                ' the root.
                                                                o = a
                                                                For y = 1 To xs.Length
                                                                    ' Inside the root, letters use fntcc and the same
                                                                    ' widths as on the main row. ^ gives a 2 on the row.
                                                                    ' Other characters are drawn in fnt and advance 14
                                                                    ' px when they fall in the ( to : range, otherwise
                                                                    ' 28 px.
                                                                    If Strings.Left(xs, 1) >= "a" And Strings.Left(xs, x) < "{" Then
                                                                        g3.DrawString(Strings.Left(xs, 1), fntcc, Brushes.Black, xx + a, yy - 6 + 2)

                                                                        If Strings.Left(xs, 1) = "m" Or Strings.Left(xs, 1) = "w" Then
                                                                            a = a + 22
                                                                        Else
                                                                            a = a + 15
                                                                        End If
                                                                        b += 1
                                                                    Else
                                                                        If Strings.Left(xs, 1) = "^" Then
                                                                            g3.DrawString("2", fntt, Brushes.Black, xx + a + 3, yy)
                                                                            a = a + 12
                                                                            b += 1
                                                                        Else
                                                                            g3.DrawString(Strings.Left(xs, 1), fnt, Brushes.Black, xx + a, yy)
                                                                            If Strings.Left(xs, 1) >= "(" And Strings.Left(xs, x) < ":" Then
                                                                                a = a + 14
                                                                                b += 1
                                                                            Else
                                                                                a = a + 28
                                                                                b += 1
                                                                            End If
                                                                        End If
                                                                    End If
                                                                    ' xs is consumed from its front, so Strings.Left(xs,
                                                                    ' 1) always names the current character. The loop
                                                                    ' count was fixed from xs.Length before consumption
                                                                    ' began.
                                                                    xs = xs.Remove(0, 1)
                                                                Next
                                                                ' The overline is drawn only after the loop because
                                                                ' its end, a, is known only once every character
                                                                ' under the root has advanced it.
                                                                g3.DrawLine(pen1b, xx + o, yy + 1, xx + a, yy + 1)
                                                            Else

                                                                ' @text@ is drawn as one string in fnt, advancing 16
                                                                ' px and counting 1 per character. Consumption and
                                                                ' padding work as for the $ case.
                                                                If Strings.Left(st, 1) = "@" Then
                                                                    st = st.Remove(0, 1) + "   "
                                                                    e = st.IndexOf("@")
                                                                    xs = Strings.Left(st, e)
                                                                    s = ""
                                                                    For y = 1 To xs.Length + 2
                                                                        s += " "
                                                                    Next
                                                                    st = st.Remove(0, e) + s
                                                                    g3.DrawString(xs, fnt, Brushes.Black, xx + a + 3, yy)
                                                                    a = a + (xs.Length * 16)
                                                                    b += xs.Length
                                                                Else

                                                                    ' ¢text¢ draws the text in fnt with an arc over it,
                                                                    ' starting at 185° and sweeping 170°, which is the
                                                                    ' upper half in screen coordinates. A two-character
                                                                    ' text gets a 24 px wide arc and any other length a
                                                                    ' 36 px one. The advance is 16 px per character.
                                                                    If Strings.Left(st, 1) = "¢" Then
                                                                        st = st.Remove(0, 1) + "   "
                                                                        e = st.IndexOf("¢")
                                                                        xs = Strings.Left(st, e)
                                                                        s = ""
                                                                        For y = 1 To xs.Length + 2
                                                                            s += " "
                                                                        Next
                                                                        st = st.Remove(0, e) + s
                                                                        g3.DrawString(xs, fnt, Brushes.Black, xx + a + 3, yy)
                                                                        If xs.Length = 2 Then
                                                                            g3.DrawArc(pen1b, xx + a + 8, yy - 2, 24, 10, 185, 170)
                                                                        Else
                                                                            g3.DrawArc(pen1b, xx + a + 8, yy - 2, 36, 10, 185, 170)
                                                                        End If

                                                                        a = a + (xs.Length * 16)
                                                                        b += xs.Length
                                                                    Else

                                                                        ' Æ stacks + 2 px above the row and - 8 px below it
                                                                        ' to form a ± sign 17 px wide.
                                                                        If Strings.Left(st, 1) = "Æ" Then
                                                                            g3.DrawString("+", fnt, Brushes.Black, xx + a + 3, yy - 2)
                                                                            g3.DrawString("-", fnt, Brushes.Black, xx + a + 3, yy + 8)
                                                                            a = a + 17
                                                                            b += 1
                                                                        Else

                                                                            ' ^ on the main row draws a 2 in fntt on the row,
                                                                            ' the same placement ~ uses for 3.
                                                                            If Strings.Left(st, 1) = "^" Then
                                                                                g3.DrawString("2", fntt, Brushes.Black, xx + a + 3, yy)
                                                                                a = a + 12
                                                                                b += 1
                                                                            Else
                                                                                If Strings.Left(st, 1) = "Ò" Then
                                                                                    g3.DrawString("2", fntt, Brushes.Black, xx + a + 3, yy - 12)
                                                                                    a = a + 12
                                                                                    b += 1
                                                                                Else
                                                                                    If Strings.Left(st, 1) = "Ó" Then
                                                                                        g3.DrawString("3", fntt, Brushes.Black, xx + a + 3, yy - 12)
                                                                                        a = a + 12
                                                                                        b += 1
                                                                                    Else
                                                                                        ' #p/q# is a fraction. After the # is dropped, p is
                                                                                        ' the text up to the first / and q is the text from
                                                                                        ' there up to the closing #. Each step appends a
                                                                                        ' long run of padding, so the passes left after the
                                                                                        ' whole fraction is consumed still find characters.
                                                                                        ' The fraction needs both the / and the closing #.
                                                                                        If Strings.Left(st, 1) = "#" Then
                                                                                            st = st.Remove(0, 1) + "  "
                                                                                            e = st.IndexOf("/")
                                                                                            p = Strings.Left(st, e)

                                                                                            st = st.Remove(0, e + 1) + "                                       　  "
                                                                                            e = st.IndexOf("#")
                                                                                            q = Strings.Left(st, e)
                                                                                            st = st.Remove(0, e) + "                                    　 "

                                                                                            ' Every fraction first moves 2 px right, including
                                                                                            ' one that reduces to a bare 0 or to its numerator.
                                                                                            a = a + 2

                                                                                            ' A numerator of 0 draws just 0. A denominator of 1
                                                                                            ' draws just the numerator at 15 px per character.
                                                                                            ' For #6/1#, the pass draws 6 and advances 2 + 15 =
                                                                                            ' 17 px.
                                                                                            If p = "0" Then
                                                                                                g3.DrawString("0", fnt, Brushes.Black, xx + a, yy)
                                                                                                a = a + 15
                                                                                                b += 1
                                                                                            Else
                                                                                                If q = "1" Then
                                                                                                    g3.DrawString(p, fnt, Brushes.Black, xx + a, yy)
                                                                                                    a = a + (p.Length * 15)
                                                                                                    b += +p.ToString.Length
                                                                                                Else
                                                                                                    '通分で分母をそろえて約分
                                                                                                    If p.ToString.Length < q.ToString.Length Then
                                                                                                        f = (q.ToString.Length - p.ToString.Length) * 7
                                                                                                        ' i is the x of the next numerator glyph. j, k, l, m
                                                                                                        ' and n are reset so that a root in an earlier
                                                                                                        ' fraction leaves no trace in this one.
                                                                                                        i = xx + a + 5
                                                                                                        j = 0
                                                                                                        k = 0
                                                                                                        l = 0
                                                                                                        n = 0
                                                                                                        m = 0
                                                                                                        ' Numerator glyphs sit at yy - 12. Ordinary
                                                                                                        ' characters and ± advance 14 px, the 2 from ^
                                                                                                        ' advances 10 px, and a root advances 17 px, with
                                                                                                        ' its overline starting at k = i + 20, 3 px past
                                                                                                        ' that advance.
                                                                                                        For y = 0 To p.Length - 1
                                                                                                            ' In a numerator the root is the literal "√"
                                                                                                            ' character. It records where its overline will
                                                                                                            ' start (k), sets j = 6 as a flag, and sets n = 2.
                                                                                                            If p.Substring(y, 1) = "√" Then
                                                                                                                g3.DrawString("√", fnt, Brushes.Black, i + f, yy - 12)
                                                                                                                k = i + 15 + 5
                                                                                                                i = i + 15 + 2
                                                                                                                j = 6
                                                                                                                n = 2
                                                                                                            Else
                                                                                                                If p.Substring(y, 1) = "Æ" Then
                                                                                                                    g3.DrawString("+", fnt, Brushes.Black, i + f, yy - 14)
                                                                                                                    g3.DrawString("-", fnt, Brushes.Black, i + f, yy - 4)
                                                                                                                    i = i + 14
                                                                                                                Else
                                                                                                                    If p.Substring(y, 1) = "^" Then
                                                                                                                        ' Here the 2 for ^ is drawn 4 px right of i at yy -
                                                                                                                        ' 10 and takes only 10 px.
                                                                                                                        g3.DrawString("2", fntt, Brushes.Black, i + f + 4, yy - 12 + 2)
                                                                                                                        i = i + 10
                                                                                                                    Else

                                                                                                                        ' Letters a to z in the numerator use fntcc at yy -
                                                                                                                        ' 15, 3 px higher than the other numerator
                                                                                                                        ' characters.
                                                                                                                        If p.Substring(y, 1) >= "a" And p.Substring(y, 1) <= "z" Then
                                                                                                                            g3.DrawString(p.Substring(y, 1), fntcc, Brushes.Black, i + f, yy - 12 - 5 + 2)
                                                                                                                        Else
                                                                                                                            g3.DrawString(p.Substring(y, 1), fnt, Brushes.Black, i + f, yy - 12)
                                                                                                                        End If

                                                                                                                        i = i + 14
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If

                                                                                                            ' After a root, each + or - sets m to just before
                                                                                                            ' that sign; i has already moved 14 px past the
                                                                                                            ' sign, hence the -14. m therefore ends at the last
                                                                                                            ' sign after the root, and the overline stops there.
                                                                                                            ' For p = √3+1 from i0: k = i0 + 20, after the 3 i =
                                                                                                            ' i0 + 31, after the + i = i0 + 45 and m = i0 + 36.
                                                                                                            ' The overline spans i0 + 20 to i0 + 36 (plus f),
                                                                                                            ' covering only the 3.
                                                                                                            If j = 6 Then
                                                                                                                If p.Substring(y, 1) = "+" Or p.Substring(y, 1) = "-" Then
                                                                                                                    m = i + 5 - 14
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next
                                                                                                        ' The overline lies at yy - 11, just under the
                                                                                                        ' numerator glyphs' top, and both its ends get the
                                                                                                        ' same f shift as the glyphs. Without a following
                                                                                                        ' sign, it ends 5 px past the last advance.
                                                                                                        If j = 6 Then g3.DrawLine(pen1b, k + f, yy - 11, If(m > 0, m, i + 5) + f, yy - 11)

                                                                                                        ' Denominator characters sit in 15 px cells from xx
                                                                                                        ' + a + 5, on the row at yy + 11. They take no shift
                                                                                                        ' because in this branch the denominator is the
                                                                                                        ' longer part.
                                                                                                        For y = 0 To q.Length - 1

                                                                                                            ' Lowercase letters in the denominator use fntcc
                                                                                                            ' lifted 3 px, and ^ puts a 2 at yy + 13.
                                                                                                            If q.Substring(y, 1) >= "a" And q.Substring(y, 1) <= "z" Then
                                                                                                                g3.DrawString(q.Substring(y, 1), fntcc, Brushes.Black, xx + a + 5 + 15 * y, 23 + yy - 12 - 5 + 2)
                                                                                                            Else
                                                                                                                If q.Substring(y, 1) = "^" Then
                                                                                                                    g3.DrawString("2", fntt, Brushes.Black, xx + a + 5 + 15 * y, 23 + yy - 12 + 2)
                                                                                                                Else
                                                                                                                    ' ß draws a root with a 10 px overline and á one
                                                                                                                    ' with a 25 px overline. Both leave ver True, so
                                                                                                                    ' the rest of this denominator, and later fractions,
                                                                                                                    ' are drawn 4 px lower until a "Ý" clears it.
                                                                                                                    If q.Substring(y, 1) = "ß" Then

                                                                                                                        ' The root's overline starts at xx + a + 30 + 15 *
                                                                                                                        ' y, which is 10 px into the next cell, and runs at
                                                                                                                        ' yy + 16.
                                                                                                                        g3.DrawString("√", fnt, Brushes.Black, xx + a + 5 + 15 * y, 23 + yy - 8)
                                                                                                                        ver = True
                                                                                                                        g3.DrawLine(pen1b, xx + a + 15 + 15 * (y + 1), 25 + yy - 9, xx + a + 15 + 15 * (y + 1) + 10, 25 + yy - 9)

                                                                                                                    Else
                                                                                                                        If q.Substring(y, 1) = "á" Then

                                                                                                                            g3.DrawString("√", fnt, Brushes.Black, xx + a + 5 + 15 * y, 23 + yy - 8)
                                                                                                                            ver = True
                                                                                                                            g3.DrawLine(pen1b, xx + a + 15 + 15 * (y + 1), 25 + yy - 9, xx + a + 15 + 15 * (y + 1) + 25, 25 + yy - 9)

                                                                                                                        Else
                                                                                                                            If ver = False Then
                                                                                                                                g3.DrawString(q.Substring(y, 1), fnt, Brushes.Black, xx + a + 5 + 15 * y, 23 + yy - 12)
                                                                                                                                g3.DrawString(q.Substring(y, 1), fnt, Brushes.Black, xx + a + 5 + 15 * y, 23 + yy - 12)
                                                                                                                            Else
                                                                                                                                g3.DrawString(q.Substring(y, 1), fnt, Brushes.Black, xx + a + 5 + 15 * y, 23 + yy - 8)
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next

                                                                                                        ' The bar allows 13 px per denominator character
                                                                                                        ' plus margins and is drawn at yy + 13. For #1/12#,
                                                                                                        ' h = 31 and the bar runs from xx + a + 5 to xx + a
                                                                                                        ' + 44. a then grows by 31 + 12 = 43, and b by 3:
                                                                                                        ' two denominator characters plus one.
                                                                                                        h = q.ToString.Length * 13 + 5
                                                                                                        g3.DrawLine(pen1b, xx + a + 5, 25 + yy - 12, xx + a + h + 13, 25 + yy - 12)
                                                                                                        a = a + h + 7 + 5
                                                                                                        b += q.ToString.Length + 1
                                                                                                    Else
                                                                                                        ' When the numerator is at least as long, f instead
                                                                                                        ' shifts the denominator right by 7 px per character
                                                                                                        ' of difference. The numerator starts unshifted at
                                                                                                        ' xx + a + 5.
                                                                                                        f = (p.ToString.Length - q.ToString.Length) * 7
                                                                                                        i = xx + a + 5
                                                                                                        j = 0
                                                                                                        k = 0
                                                                                                        l = 0
                                                                                                        n = 0
                                                                                                        m = 0
                                                                                                        ' The glyph rules match the shorter-numerator loop,
                                                                                                        ' but glyphs are drawn at i without f. The 2 for ^
                                                                                                        ' sits at yy - 12 here, 2 px higher than in that
                                                                                                        ' loop.
                                                                                                        For y = 0 To p.Length - 1
                                                                                                            If p.Substring(y, 1) = "√" Then
                                                                                                                g3.DrawString("√", fnt, Brushes.Black, i, yy - 12)
                                                                                                                k = i + 15 + 5
                                                                                                                i = i + 15 + 2
                                                                                                                j = 6
                                                                                                                n = 2
                                                                                                            Else
                                                                                                                If p.Substring(y, 1) = "Æ" Then
                                                                                                                    g3.DrawString("+", fnt, Brushes.Black, i, yy - 14)
                                                                                                                    g3.DrawString("-", fnt, Brushes.Black, i, yy - 4)
                                                                                                                    i = i + 14
                                                                                                                Else
                                                                                                                    If p.Substring(y, 1) = "^" Then
                                                                                                                        g3.DrawString("2", fntt, Brushes.Black, i + 4, yy - 12)
                                                                                                                        i = i + 10
                                                                                                                    Else
                                                                                                                        If p.Substring(y, 1) >= "a" And p.Substring(y, 1) <= "z" Then
                                                                                                                            g3.DrawString(p.Substring(y, 1), fntcc, Brushes.Black, i, yy - 12 - 5 + 2)
                                                                                                                        Else
                                                                                                                            g3.DrawString(p.Substring(y, 1), fnt, Brushes.Black, i, yy - 12)
                                                                                                                        End If
                                                                                                                        i = i + 14
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If

                                                                                                            If j = 6 Then
                                                                                                                If p.Substring(y, 1) = "+" Or p.Substring(y, 1) = "-" Then
                                                                                                                    m = i + 5 - 14
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next

                                                                                                        ' l is the end just past the last numerator glyph.
                                                                                                        ' m, when set, is always below l because i only
                                                                                                        ' grows, so a sign after the root always shortens
                                                                                                        ' the overline to m.
                                                                                                        If j = 6 Then
                                                                                                            l = i + 5
                                                                                                            If l > m And m > 0 Then
                                                                                                                g3.DrawLine(pen1b, k, yy - 11, m, yy - 11)
                                                                                                            Else
                                                                                                                g3.DrawLine(pen1b, k, yy - 11, l, yy - 11)
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' Denominator cells start at xx + a + 5 + f + n,
                                                                                                        ' where n adds 2 px after a root in the numerator.
                                                                                                        ' For #12/5#, f = 7 and n = 0, so the 5 lands at xx
                                                                                                        ' + a + 12, centred under the two numerator cells
                                                                                                        ' that start at xx + a + 5.
                                                                                                        For y = 0 To q.Length - 1

                                                                                                            If q.Substring(y, 1) >= "a" And q.Substring(y, 1) <= "z" Then
                                                                                                                g3.DrawString(q.Substring(y, 1), fntcc, Brushes.Black, xx + a + 5 + f + n + 15 * y, 23 + yy - 12 - 5 + 2)
                                                                                                            Else
                                                                                                                If q.Substring(y, 1) = "^" Then
                                                                                                                    g3.DrawString("2", fntt, Brushes.Black, xx + a + 5 + f + n + 15 * y, 23 + yy - 12 + 2)
                                                                                                                Else
                                                                                                                    If q.Substring(y, 1) = "ß" Then

                                                                                                                        g3.DrawString("√", fnt, Brushes.Black, xx + a + 5 + f + n + 15 * y, 23 + yy - 8)
                                                                                                                        ver = True
                                                                                                                        g3.DrawLine(pen1b, xx + a + 15 + f + n + 15 * (y + 1), 25 + yy - 9, xx + a + 15 + f + n + 15 * (y + 1) + 10, 25 + yy - 9)

                                                                                                                    Else
                                                                                                                        If q.Substring(y, 1) = "á" Then

                                                                                                                            g3.DrawString("√", fnt, Brushes.Black, xx + a + 5 + f + n + 15 * y, 23 + yy - 8)
                                                                                                                            ver = True
                                                                                                                            g3.DrawLine(pen1b, xx + a + 15 + f + n + 15 * (y + 1), 25 + yy - 9, xx + a + 15 + f + n + 15 * (y + 1) + 25, 25 + yy - 9)

                                                                                                                        Else
                                                                                                                            If ver = False Then
                                                                                                                                g3.DrawString(q.Substring(y, 1), fnt, Brushes.Black, xx + a + 5 + f + n + 15 * y, 23 + yy - 12)
                                                                                                                            Else
                                                                                                                                g3.DrawString(q.Substring(y, 1), fnt, Brushes.Black, xx + a + 5 + f + n + 15 * y, 23 + yy - 8)
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next

                                                                                                        ' The width follows the numerator at 14 px per
                                                                                                        ' character. j, which is 6 after a root and
                                                                                                        ' otherwise 0, widens both the bar and the advance.
                                                                                                        ' For #12/5#, h = 33 and the bar runs from xx + a +
                                                                                                        ' 5 to xx + a + 40. a then grows by 33 + 7 = 40, and
                                                                                                        ' b by 3.
                                                                                                        h = p.ToString.Length * 14 + 5
                                                                                                        g3.DrawLine(pen1b, xx + a + 5, 25 + yy - 12, xx + a + h + 7 + j, 25 + yy - 12)
                                                                                                        a = a + h + 7 + 5 + j - 5
                                                                                                        b += +p.ToString.Length + 1
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        Else
                                                                                            ' Any other character, including the padding spaces
                                                                                            ' left by sections, is drawn in fnt on the row. When
                                                                                            ' its length equals LenB of it, it advances 14 px
                                                                                            ' and counts 1. Otherwise it advances 28 px (12 px
                                                                                            ' for °) and counts 2.
                                                                                            g3.DrawString(Strings.Left(st, 1), fnt, Brushes.Black, xx + a, yy)
                                                                                            If Strings.Left(st, 1).Length = LenB(Strings.Left(st, 1)) Then
                                                                                                a = a + 14
                                                                                                b += 1
                                                                                            Else
                                                                                                If Strings.Left(st, 1) = "°" Then
                                                                                                    a = a + 12
                                                                                                Else
                                                                                                    a = a + 28
                                                                                                End If
                                                                                                b += 2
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
            End If

            ' A row ends when b reaches twice su or a passes 27 px per su. With su = 20, that
            ' means b of 40 or a beyond 540. The test runs after the glyph is drawn, so the glyph
            ' that crosses the limit stays on the old row.
            If b >= su * 2 Or a > 27 * su Then
                ' st still begins with the character just handled, so Mid(st, 2, 1) is the next
                ' one. A following 。, ，, , or ｡ is drawn at the end of this row instead of
                ' starting the next. Appending a space before removing the current character keeps
                ' st long enough, and the Remove below then drops the mark so it is not drawn
                ' twice.
                If Mid(st, 2, 1) = "。" Or Mid(st, 2, 1) = "，" Or Mid(st, 2, 1) = "," Or Mid(st, 2, 1) = "｡" Then
                    g3.DrawString(Mid(st, 2, 1), fnt, Brushes.Black, xx + a, yy)
                    st = st & " "
                    st = st.Remove(0, 1)
                End If
                ' The new row starts 40 px lower with a and b back at 0. ver is not reset, so a
                ' pending lowering carries over to fractions on later rows.
                d = a
                b = 0
                yy = yy + c
                a = 0
            End If
            ' Drops the character this pass handled, which for a section is its closing delimiter.
            st = st.Remove(0, 1)
        Next

        ' Only the scratch bitmap and its Graphics are disposed here; g3 is drawn on but not
        ' disposed.
        g1.Dispose()
        bmp1.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the least common multiple of aa and bb, computed as (aa / g) * (bb / g) * g, where g
    ''' is their greatest common divisor. For 4 and 6, g = 2, aa becomes 2 and bb becomes 3, so the
    ''' result is 2 * 3 * 2 = 12.
    ''' </summary>
    Function Smallbai(aa As Integer, bb As Integer) As Integer
        Dim am As Integer
        Dim i As Integer

        ' The loop tries every divisor of aa, so am ends as the largest common divisor. It is at
        ' least 1 because 1 divides everything, so the division below never divides by zero. If
        ' either input is 0, the result is 0.
        For i = 1 To Math.Max(1, Math.Abs(aa))
            ' The loop bound uses Math.Abs and Mod also works on negative values, so negative
            ' inputs still find their common divisors. The loop runs |aa| times, or once when aa
            ' is 0.
            If aa Mod i = 0 And bb Mod i = 0 Then
                am = i
            End If
        Next
        ' / on Integers yields a Double that is converted back to Integer. Because am divides both
        ' values exactly, nothing is rounded.
        aa = aa / am
        bb = bb / am
        ' The product keeps the signs of both inputs, so exactly one negative input gives a
        ' negative result. For large inputs, the product can exceed the Integer range.
        Smallbai = (aa * bb * am)
    End Function
End Class
