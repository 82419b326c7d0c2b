' Lays out and draws a line-wrapped text string containing simple math notation, and computes
' least common multiples. Gyou23 takes one character per pass from the front of st and draws it,
' or a whole marked segment such as a root, fraction, superscript or tall bracket. It tracks a
' pixel offset and a width count so that it can wrap to a new row. Text goes to g3 using the fonts
' fnt, fntt, fntcc, fnti and the pen pen1b, which the method shares with the rest of the form.
' Smallbai is a standalone helper that finds the least common multiple from the greatest common
' divisor.
Partial Public Class Form11
    ''' <summary>
    ''' Draws st starting at (xx, yy). su is the row width in full-width characters, and each row
    ''' advances 40 pixels down.
    ''' </summary>
    Sub Gyou23(xx As Integer, yy As Integer, st As String, su As Integer)
        Dim iii, a, b, d, c As Integer
        Dim ss, s1, s2, s3 As String
        Dim nn, ff, x2, y, x, y2, ye As Integer
        ' Holds the end of a radical's overbar inside a fraction numerator, where a + or - follows
        ' the root; zero means no such sign was found.
        Dim mo1 As Integer = 0
        ' Scratch image for the tall brackets: a glyph is drawn here and then stretched to twice
        ' its height.
        Dim bmp1 As New Bitmap(50, 100)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)

        '行の高さ
        c = 40
        ' Shifts the working baseline down 12 pixels, so that raised glyphs drawn at yy - 12
        ' (superscripts, numerators) land at the caller's y.
        yy = 12 + yy
        ' a is the pixel offset from xx within the current row; b counts width units, with
        ' full-width characters adding 2.
        a = 0
        b = 0
        ' Set by Þ, cleared by Ý, and also set by ß or á in a denominator. While set, plain
        ' denominator characters are drawn 4 pixels lower. It persists across later characters and
        ' fractions in this call.
        Dim ver As Boolean
        ' The bound is evaluated once, from the original length. Each pass removes exactly one
        ' character at the end, so segment handlers must pad st to keep it long enough.
        For i = 1 To st.Length
            '1行終端まで
            If Strings.Left(st, 1) = "Þ" Then
                ' Toggle markers draw nothing and do not advance a or b.
                ver = True
            ElseIf Strings.Left(st, 1) = "Ý" Then
                ver = False
            Else
                '半角
                If Strings.Left(st, 1) >= "a" And Strings.Left(st, i) < "{" Then
                    ' Lowercase letters use fntcc, 4 pixels higher. They advance 22 for the wide m
                    ' and w and 15 otherwise.
                    g3.DrawString(Strings.Left(st, 1), fntcc, Brushes.Black, xx + a, yy - 6 + 2)
                    If Strings.Left(st, 1) = "m" Or Strings.Left(st, 1) = "w" Then
                        a = a + 22
                    Else
                        a = a + 15
                    End If
                    b = b + 1
                Else
                    '（１）(2)  「,」・｢””。の表示
                    If Strings.Left(st, 1) = "$" Then
                        '$の場合
                        st = st.Remove(0, 1) + "   "
                        ' The position of the closing $ is taken after the opening one is removed,
                        ' so s1 is the text between the two markers.
                        iii = st.IndexOf("$") '次の$のところ
                        s1 = Strings.Left(st, iii)
                        s3 = ""
                        For j = 1 To s1.Length + 2
                            s3 = s3 + " "
                        Next
                        ' Drops the segment text, leaving the closing $ for the end-of-pass
                        ' removal. It appends len+2 spaces plus the 3 added earlier, so the fixed
                        ' loop never runs past the string. The extra spaces are drawn later as
                        ' blanks.
                        st = st.Remove(0, iii) + s3
                        ' Text between $ markers is drawn in fnti and advances 32 pixels per
                        ' character.
                        g3.DrawString(s1, fnti, Brushes.Black, xx + a + 3, yy)
                        a = a + s1.Length * 32
                        b = b + s1.Length
                    ElseIf Strings.Left(st, 1) = "Ò" Then
                        ' Ò and Ó give a raised 2 and 3 in the small font. ~ and ¡ give a 3 and 4
                        ' on the baseline.
                        g3.DrawString("2", fntt, Brushes.Black, xx + a + 3, yy - 12)
                        a = a + 12
                        b = b + 1
                    ElseIf Strings.Left(st, 1) = "Ó" Then
                        g3.DrawString("3", fntt, Brushes.Black, xx + a + 3, yy - 12)
                        a = a + 12
                        b = b + 1
                    ElseIf Strings.Left(st, 1) = "~" Then
                        g3.DrawString("3", fntt, Brushes.Black, xx + a + 3, yy)
                        a = a + 12
                        b = b + 1
                    ElseIf Strings.Left(st, 1) = "¡" Then
                        g3.DrawString("4", fntt, Brushes.Black, xx + a + 3, yy)
                        a = a + 12
                        b = b + 1
                    ElseIf Strings.Left(st, 1) = "Í" Then
                        ' Each tall bracket is drawn on the white bitmap and then painted at
                        ' 50x200. The opaque block covers anything already drawn in that area, so
                        ' only later glyphs show over it.
                        g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                        g1.DrawString("(", fnt, Brushes.Black, -7, 0)
                        g3.DrawImage(bmp1, xx + a + 5, yy - 12, 50, 200)


                        a = a + 11
                        b = b + 1
                    ElseIf Strings.Left(st, 1) = "Ì" Then
                        g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                        g1.DrawString(")", fnt, Brushes.Black, -4, 0)
                        g3.DrawImage(bmp1, xx + a + 3, yy - 12, 50, 200)
                        ' Right brackets advance 12 pixels (14 - 5 + 3); left ones advance 11.
                        a = a + 14 - 5 + 3
                        b = b + 1
                    ElseIf Strings.Left(st, 1) = "Ú" Then
                        g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                        g1.DrawString("{", fnt, Brushes.Black, -7, 0)
                        g3.DrawImage(bmp1, xx + a + 5, yy - 12, 50, 200)
                        a = a + 11
                        b = b + 1
                    ElseIf Strings.Left(st, 1) = "Ù" Then
                        g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                        g1.DrawString("}", fnt, Brushes.Black, -4, 0)
                        g3.DrawImage(bmp1, xx + a + 3, yy - 12, 50, 200)
                        a = a + 14 - 5 + 3
                        b = b + 1
                    ElseIf Strings.Left(st, 1) = "&" Then
                        'g&√47,2,3@
                        st = st.Remove(0, 1) + "   "
                        iii = st.IndexOf("&") '次の&のところ
                        ss = Strings.Left(st, iii)
                        s3 = ""
                        For j = 1 To ss.Length + 2
                            s3 = s3 + " "
                        Next
                        ' Same padding scheme as the $ segment: the text between & markers becomes
                        ' the radicand ss.
                        st = st.Remove(0, iii) + s3
                        ' Draws the root sign, then sets the radicand to start 22 pixels later. x2
                        ' remembers that start for the overbar.
                        g3.DrawString("√", fnt, Brushes.Black, xx + a + 3, yy)
                        a = a + 22
                        x2 = a
                        nn = ss.Length
                        For iii = 1 To nn
                            If Strings.Left(ss, 1) >= "a" And Strings.Left(ss, i) < "{" Then
                                g3.DrawString(Strings.Left(ss, 1), fntcc, Brushes.Black, xx + a, yy - 6 + 2)
                                If Strings.Left(ss, 1) = "m" Or Strings.Left(ss, 1) = "w" Then
                                    a = a + 22
                                Else
                                    a = a + 15
                                End If
                                b = b + 1
                            ElseIf Strings.Left(ss, 1) = "^" Then
                                g3.DrawString("2", fntt, Brushes.Black, xx + a + 3, yy)
                                a = a + 12
                                b = b + 1
                            Else
                                g3.DrawString(Strings.Left(ss, 1), fnt, Brushes.Black, xx + a, yy)
                                ' Characters from ( through 9 in code order, which covers digits,
                                ' parentheses and + - * / . ,, advance 14. Any other character
                                ' advances 28.
                                If Strings.Left(ss, 1) >= "(" And Strings.Left(ss, i) < ":" Then
                                    a = a + 14
                                    b = b + 1
                                Else
                                    a = a + 28
                                    b = b + 1
                                End If
                            End If
                            ' ss is consumed one character at a time, so Strings.Left always sees
                            ' the next radicand character.
                            ss = ss.Remove(0, 1)
                        Next
                        ' Overbar from the radicand's start to the current offset, drawn 1 pixel
                        ' below the row's top.
                        g3.DrawLine(pen1b, xx + x2, yy + 1, xx + a, yy + 1)
                    ElseIf Strings.Left(st, 1) = "@" Then
                        '@
                        st = st.Remove(0, 1) + "   "
                        iii = st.IndexOf("@") '次の@のところ
                        ss = Strings.Left(st, iii)
                        s3 = ""
                        For j = 1 To ss.Length + 2
                            s3 = s3 + " "
                        Next
                        st = st.Remove(0, iii) + s3
                        ' Text between @ markers is drawn in fnt and advances 16 pixels per
                        ' character.
                        g3.DrawString(ss, fnt, Brushes.Black, xx + a + 3, yy)
                        a = a + ss.Length * 16
                        b = b + ss.Length
                    ElseIf Strings.Left(st, 1) = "¢" Then
                        '¢
                        st = st.Remove(0, 1) + "   "
                        iii = st.IndexOf("¢") '次の¢のところ
                        ss = Strings.Left(st, iii)
                        s3 = ""
                        For j = 1 To ss.Length + 2
                            s3 = s3 + " "
                        Next
                        st = st.Remove(0, iii) + s3
                        g3.DrawString(ss, fnt, Brushes.Black, xx + a + 3, yy)
                        ' Draws the upper half of an ellipse over the segment, from 185 to 355
                        ' degrees. It is 24 pixels wide for two characters and 36 otherwise.
                        If ss.Length = 2 Then
                            g3.DrawArc(pen1b, xx + a + 8, yy - 2, 24, 10, 185, 170)
                        Else
                            g3.DrawArc(pen1b, xx + a + 8, yy - 2, 36, 10, 185, 170)
                        End If
                        a = a + ss.Length * 16
                        b = b + ss.Length
                    ElseIf Strings.Left(st, 1) = "Æ" Then
                        ' Stacks + over - as one symbol, advancing 17 pixels.
                        g3.DrawString("+", fnt, Brushes.Black, xx + a + 3, yy - 2)
                        g3.DrawString("-", fnt, Brushes.Black, xx + a + 3, yy + 8)
                        a = a + 17
                        b = b + 1
                    ElseIf Strings.Left(st, 1) = "^" Then
                        g3.DrawString("2", fntt, Brushes.Black, xx + a + 3, yy)
                        a = a + 12
                        b = b + 1
                    ElseIf Strings.Left(st, 1) = "Ò" Then
                        g3.DrawString("2", fntt, Brushes.Black, xx + a + 3, yy - 12)
                        a = a + 12
                        b = b + 1
                    ElseIf Strings.Left(st, 1) = "Ó" Then
                        g3.DrawString("3", fntt, Brushes.Black, xx + a + 3, yy - 12)
                        a = a + 12
                        b = b + 1
                    ElseIf Strings.Left(st, 1) = "#" Then
                        '#
                        st = st.Remove(0, 1) + "  "
                        ' The fraction syntax is #numerator/denominator#. s1 is the text before /,
                        ' and s2 is the text up to the closing #.
                        iii = st.IndexOf("/") '次の/のところ
                        s1 = Strings.Left(st, iii)
                        ' The padding here is a fixed run of spaces, not one sized to the segment,
                        ' and it includes a full-width space.
                        st = st.Remove(0, iii + 1) + "                                       　  "
                        iii = st.IndexOf("#") '次の#のところ
                        s2 = Strings.Left(st, iii)
                        st = st.Remove(0, iii) + "                                    　 "

                        a = a + 2
                        ' A numerator of exactly 0 is drawn as a plain 0. A denominator of exactly
                        ' 1 draws only the numerator inline.
                        If s1 = "0" Then
                            g3.DrawString("0", fnt, Brushes.Black, xx + a, yy)
                            a = a + 15
                            b = b + 1
                        ElseIf s2 = "1" Then
                            g3.DrawString(s1, fnt, Brushes.Black, xx + a, yy)
                            a = a + s1.Length * 15
                            b = b + s1.ToString.Length
                        ElseIf s1.ToString.Length < s2.ToString.Length Then
                            '分子の長さの合計 
                            ff = (s2.ToString.Length - s1.ToString.Length) * 7
                            x = xx + a + 5
                            y = 0
                            x2 = 0
                            y2 = 0
                            ye = 0
                            mo1 = 0
                            ' Numerator glyphs are drawn 12 pixels above the baseline, advancing
                            ' 14 each. A root sign advances 17 and a superscript 2 advances 10.
                            For k = 0 To s1.Length - 1
                                If s1.Substring(k, 1) = "√" Then
                                    g3.DrawString("√", fnt, Brushes.Black, x + ff, yy - 12)
                                    x2 = x + 15 + 5
                                    x = x + 15 + 2
                                    ' y = 6 marks that a root appeared. It later lengthens the
                                    ' fraction bar by 6 and moves the denominator by ye = 2.
                                    y = 6
                                    ye = 2
                                ElseIf s1.Substring(k, 1) = "Æ" Then
                                    g3.DrawString("+", fnt, Brushes.Black, x + ff, yy - 14)
                                    g3.DrawString("-", fnt, Brushes.Black, x + ff, yy - 4)
                                    x = x + 14
                                ElseIf s1.Substring(k, 1) = "^" Then
                                    g3.DrawString("2", fntt, Brushes.Black, x + ff + 4, yy - 12 + 2)
                                    x = x + 10
                                Else
                                    If s1.Substring(k, 1) >= "a" And s1.Substring(k, 1) <= "z" Then
                                        g3.DrawString(s1.Substring(k, 1), fntcc, Brushes.Black, x + ff, yy - 12 - 5 + 2)
                                    Else
                                        g3.DrawString(s1.Substring(k, 1), fnt, Brushes.Black, x + ff, yy - 12)
                                    End If
                                    x = x + 14
                                End If
                                '符号のy=yy-11ずらす
                                If y = 6 Then
                                    ' Each + or - after a root moves mo1 to 5 pixels past that
                                    ' sign's left edge. The overbar then stops at the last such
                                    ' sign rather than at the end of the numerator.
                                    If s1.Substring(k, 1) = "+" Or s1.Substring(k, 1) = "-" Then
                                        mo1 = x + 5 - 14
                                    End If
                                End If
                            Next
                            ' The radical overbar runs at yy - 11, shifted by the same centring
                            ' offset as the numerator glyphs.
                            If y = 6 Then g3.DrawLine(pen1b, x2 + ff, yy - 11, If(mo1 > 0, mo1, x + 5) + ff, yy - 11)

                            '分母
                            For k = 0 To s2.Length - 1
                                ' Denominator glyphs sit 11 pixels below the baseline (23 + yy -
                                ' 12), at a fixed 15-pixel spacing per character.
                                If s2.Substring(k, 1) >= "a" And s2.Substring(k, 1) <= "z" Then
                                    g3.DrawString(s2.Substring(k, 1), fntcc, Brushes.Black, xx + a + 5 + 15 * k, 23 + yy - 12 - 5 + 2)
                                ElseIf s2.Substring(k, 1) = "^" Then
                                    g3.DrawString("2", fntt, Brushes.Black, xx + a + 5 + 15 * k, 23 + yy - 12 + 2)
                                ElseIf s2.Substring(k, 1) = "ß" Then 'mojinasi
                                    ' ß and á draw a lower root sign and turn on the lower
                                    ' placement for the rest of the denominator. They add an
                                    ' overbar 10 or 25 pixels long that starts one slot further
                                    ' right.
                                    g3.DrawString("√", fnt, Brushes.Black, xx + a + 5 + 15 * k, 23 + yy - 8)
                                    ver = True
                                    g3.DrawLine(pen1b, xx + a + 15 + 15 * (k + 1), 25 + yy - 9, xx + a + 15 + 15 * (k + 1) + 10, 25 + yy - 9)
                                ElseIf s2.Substring(k, 1) = "á" Then 'mojinasi
                                    g3.DrawString("√", fnt, Brushes.Black, xx + a + 5 + 15 * k, 23 + yy - 8)
                                    ver = True
                                    g3.DrawLine(pen1b, xx + a + 15 + 15 * (k + 1), 25 + yy - 9, xx + a + 15 + 15 * (k + 1) + 25, 25 + yy - 9)
                                ElseIf ver = False Then
                                    g3.DrawString(s2.Substring(k, 1), fnt, Brushes.Black, xx + a + 5 + 15 * k, 23 + yy - 12)
                                    g3.DrawString(s2.Substring(k, 1), fnt, Brushes.Black, xx + a + 5 + 15 * k, 23 + yy - 12)
                                Else
                                    g3.DrawString(s2.Substring(k, 1), fnt, Brushes.Black, xx + a + 5 + 15 * k, 23 + yy - 8)
                                End If
                            Next
                            ' Bar length comes from the denominator. With s2 = "12", d = 2 * 13 +
                            ' 5 = 31, the bar spans xx+a+5 to xx+a+44, and a advances 31 + 12 =
                            ' 43.
                            d = s2.ToString.Length * 13 + 5
                            g3.DrawLine(pen1b, xx + a + 5, 25 + yy - 12, xx + a + d + 13, 25 + yy - 12)
                            a = a + d + 7 + 5
                            b = b + s2.ToString.Length + 1
                        Else
                            '分子の長さの合計 
                            ff = (s1.ToString.Length - s2.ToString.Length) * 7
                            x = xx + a + 5
                            y = 0
                            x2 = 0
                            y2 = 0
                            ye = 0
                            mo1 = 0
                            For k = 0 To s1.Length - 1
                                If s1.Substring(k, 1) = "√" Then
                                    g3.DrawString("√", fnt, Brushes.Black, x, yy - 12)
                                    x2 = x + 15 + 5
                                    x = x + 15 + 2
                                    y = 6
                                    ye = 2
                                ElseIf s1.Substring(k, 1) = "Æ" Then
                                    g3.DrawString("+", fnt, Brushes.Black, x, yy - 14)
                                    g3.DrawString("-", fnt, Brushes.Black, x, yy - 4)
                                    x = x + 14
                                ElseIf s1.Substring(k, 1) = "^" Then
                                    g3.DrawString("2", fntt, Brushes.Black, x + 4, yy - 12)
                                    x = x + 10
                                Else
                                    If s1.Substring(k, 1) >= "a" And s1.Substring(k, 1) <= "z" Then
                                        g3.DrawString(s1.Substring(k, 1), fntcc, Brushes.Black, x, yy - 12 - 5 + 2)
                                    Else
                                        g3.DrawString(s1.Substring(k, 1), fnt, Brushes.Black, x, yy - 12)
                                    End If
                                    x = x + 14
                                End If
                                If y = 6 Then
                                    If s1.Substring(k, 1) = "+" Or s1.Substring(k, 1) = "-" Then
                                        mo1 = x + 5 - 14
                                    End If
                                End If
                            Next
                            ' Without a + or - after the root, the overbar ends 5 pixels past the
                            ' numerator. Otherwise it ends at mo1, as long as mo1 lies before that
                            ' end.
                            If y = 6 Then
                                y2 = x + 5
                                If y2 > mo1 And mo1 > 0 Then
                                    g3.DrawLine(pen1b, x2, yy - 11, mo1, yy - 11)
                                Else
                                    g3.DrawLine(pen1b, x2, yy - 11, y2, yy - 11)

                                End If
                            End If
                            '分母
                            For k = 0 To s2.Length - 1
                                ' Each denominator glyph is offset by ff to centre it and by ye to
                                ' clear the root. The ß and á cases behave as in the other branch.
                                If s2.Substring(k, 1) >= "a" And s2.Substring(k, 1) <= "z" Then
                                    g3.DrawString(s2.Substring(k, 1), fntcc, Brushes.Black, xx + a + 5 + ff + ye + 15 * k, 23 + yy - 12 - 5 + 2)
                                ElseIf s2.Substring(k, 1) = "^" Then
                                    g3.DrawString("2", fntt, Brushes.Black, xx + a + 5 + ff + ye + 15 * k, 23 + yy - 12 + 2)
                                ElseIf s2.Substring(k, 1) = "ß" Then 'mojinasi
                                    g3.DrawString("√", fnt, Brushes.Black, xx + a + 5 + ff + ye + 15 * k, 23 + yy - 8)
                                    ver = True
                                    g3.DrawLine(pen1b, xx + a + 15 + ff + ye + 15 * (k + 1), 25 + yy - 9, xx + a + 15 + ff + ye + 15 * (k + 1) + 10, 25 + yy - 9)
                                ElseIf s2.Substring(k, 1) = "á" Then 'mojinasi
                                    g3.DrawString("√", fnt, Brushes.Black, xx + a + 5 + ff + ye + 15 * k, 23 + yy - 8)
                                    ver = True
                                    g3.DrawLine(pen1b, xx + a + 15 + ff + ye + 15 * (k + 1), 25 + yy - 9, xx + a + 15 + ff + ye + 15 * (k + 1) + 25, 25 + yy - 9)

                                Else
                                    If ver = False Then
                                        g3.DrawString(s2.Substring(k, 1), fnt, Brushes.Black, xx + a + 5 + ff + ye + 15 * k, 23 + yy - 12)
                                    Else
                                        g3.DrawString(s2.Substring(k, 1), fnt, Brushes.Black, xx + a + 5 + ff + ye + 15 * k, 23 + yy - 8)
                                    End If
                                End If
                            Next
                            ' Bar length comes from the numerator. With s1 = "12" and no root, d =
                            ' 33, the bar ends at xx+a+40, and a advances 33 + 7 + 5 + 0 - 5 = 40.
                            ' b counts the fraction as its length plus 1.
                            d = s1.ToString.Length * 14 + 5
                            g3.DrawLine(pen1b, xx + a + 5, 25 + yy - 12, xx + a + d + 7 + y, 25 + yy - 12)
                            a = a + d + 7 + 5 + y - 5
                            b = b + s1.ToString.Length + 1
                        End If
                    Else
                        ' Any other character is drawn in fnt on the baseline, including the
                        ' padding spaces.
                        g3.DrawString(Strings.Left(st, 1), fnt, Brushes.Black, xx + a, yy)
                        ' When LenB gives the same count as the character's length, the character
                        ' is half-width, advancing 14 and counting 1. Otherwise it advances 28 and
                        ' counts 2; the degree sign is the exception, advancing only 12.
                        If Strings.Left(st, 1).Length = LenB(Strings.Left(st, 1)) Then
                            a = a + 14
                            b = b + 1
                        Else
                            If Strings.Left(st, 1) = "°" Then
                                a = a + 12
                            Else
                                a = a + 28
                            End If
                            b = b + 2
                        End If
                    End If
                End If
            End If
            ' A row wraps when the width count reaches twice su or the offset exceeds 27 pixels
            ' per character. For example, with su = 20 it wraps at b = 40 or when a passes 540.
            If b >= su * 2 Or a > 27 * su Then
                ' A full-stop or comma that would begin the next row is drawn at the end of this
                ' one instead. The current character is removed here and the punctuation mark by
                ' the removal below. A space is appended so the pass count still fits.
                If Mid(st, 2, 1) = "。" Or Mid(st, 2, 1) = "，" Or Mid(st, 2, 1) = "," Or Mid(st, 2, 1) = "｡" Then
                    g3.DrawString(Mid(st, 2, 1), fnt, Brushes.Black, xx + a, yy)
                    st = st + " "
                    st = st.Remove(0, 1)
                End If
                d = a
                b = 0
                yy = yy + c
                a = 0
            End If
            ' Removes the character, or the closing marker, that this pass handled, so the next
            ' pass reads the next character from the front.
            st = st.Remove(0, 1)
        Next

        ' Only the bracket scratch image and its Graphics are created here, so only they are
        ' released.
        g1.Dispose()
        bmp1.Dispose()
    End Sub
    ''' <summary>
    ''' Returns the least common multiple of aa and bb. If aa is 0 the loop runs once, m is 1 and
    ''' the result is 0.
    ''' </summary>
    Function Smallbai(aa As Integer, bb As Integer) As Integer
        Dim m, i As Integer

        i = 1 '最小公倍数を求める。
        ' Divisors are tried from 1 to |aa|, so m is the greatest common divisor.
        Do
            ' The Do ... Loop Until form tests i = 1 before the bound, so m is at least 1 and the
            ' divisions below never divide by zero.
            If aa Mod i = 0 And bb Mod i = 0 Then
                m = i
            End If
            i += 1
        Loop Until i > Math.Abs(aa)
        ' m divides both values exactly, so converting the result of / back to Integer loses
        ' nothing.
        aa = aa / m
        bb = bb / m
        ' For aa = 4 and bb = 6, m = 2, the values reduce to 2 and 3, and the result is 2 * 3 * 2
        ' = 12. The sign follows the sign of aa * bb.
        Smallbai = aa * bb * m
    End Function
End Class
