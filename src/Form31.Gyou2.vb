' Draws one marked-up string onto the class's Graphics g with the fonts fnt, fntcc, fntt and fnti
' and the pen pen1b, wrapping it into lines. Gyou2 consumes st one leading character per pass.
' Most characters are drawn and advance the pen offset xw. Marker characters either draw a
' substitute glyph or read a delimited group ahead ($…$, root &…&, @…@, ¢…¢, fraction #num/den#)
' and lay it out as a unit. The width count sa and the flag ver carry state from one character to
' the next, and a line breaks once sa or xw passes a limit derived from su.
Partial Public Class Form31
    '標準フォント

    Public Sub Gyou2(ByVal xx As Integer, ByVal yy As Integer, ByVal st As String, ByVal su As Integer)
        ' xw is the pen offset from xx in pixels and sa the running width in half-width units (1
        ' per narrow character, 2 per wide one); both reset at each line break. yh is the line
        ' step, and ir, t, ofs, xi and listA to listE are scratch values reused by the group
        ' handlers.
        Dim x As Integer, y As Integer, xw As Integer, sa As Integer, yh As Integer, ir As Integer, ofs As Integer, xi As Integer
        Dim t As Integer, listA As Integer, listB As Integer, listC As Integer, listD As Integer, listE As Integer
        Dim ruiA As String, ruiB As String
        ' An empty st draws nothing and returns before the scratch bitmap is created; VB's = also
        ' treats Nothing as equal to "", so Nothing returns here too.
        If st = "" Then
            Exit Sub
        End If
        ' Scratch 50×100 bitmap shared by the four bracket markers. Each one clears it to white,
        ' draws its glyph, then copies it stretched to 50×200 so the bracket is twice as tall; it
        ' is disposed after the loop.
        Dim bmp1 As New Bitmap(50, 100)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)

        ' Starts False on every call, so neither Þ/Ý state nor the denominator shift set inside
        ' fractions carries over from a previous call.
        Dim ver As Boolean = False

        ' Each wrap moves the baseline down 40 px; the initial +12 pushes the first line below the
        ' given yy.
        yh = 40
        yy = yy + 12

        xw = 0
        sa = 0
        ' The bound is fixed from the length at entry, and every pass removes only the leading
        ' character. The group markers swallow several characters in one pass, so they pad st with
        ' spaces to keep it from running out before the loop ends; the surplus passes then draw
        ' and advance over those spaces.
        For x = 1 To st.Length
            ' Þ and Ý set and clear ver. Here ver only changes the vertical offset of
            ' fraction denominators.
            If Strings.Left(st, 1) = "Þ" Then       '右詰(開始)
                ver = True
            ElseIf Strings.Left(st, 1) = "Ý" Then   '右詰(終了)
                ver = False
            ElseIf Strings.Left(st, 1) >= "a" And Strings.Left(st, x) < "{" Then    '英小文字
                g.DrawString(Strings.Left(st, 1), fntcc, Brushes.Black, xx + xw, yy - 6 + 2)
                If Strings.Left(st, 1) = "m" Or Strings.Left(st, 1) = "w" Then
                    xw = xw + 22
                Else
                    xw = xw + 15
                End If
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "$" Then   '下線
                ' The opening $ is dropped, ir finds the closing one and the text between becomes
                ' ruiA; st is then cut back to start at the closing $, which the Remove at the
                ' loop end discards. Example: "$ab$c" gives ruiA = "ab" and st = "$c" plus
                ' padding. A missing closing $ makes ir -1, and Strings.Left then throws.
                st = st.Remove(0, 1) + "   "
                ir = st.IndexOf("$")
                ruiA = Strings.Left(st, ir)
                ruiB = ""
                For t = 1 To ruiA.Length + 2
                    ruiB = ruiB + " "
                Next
                st = st.Remove(0, ir) + ruiB
                ' The group is drawn in fnti as one string and advances a fixed 32 px and one sa
                ' unit per character.
                g.DrawString(ruiA, fnti, Brushes.Black, xx + xw + 3, yy)
                xw = xw + ruiA.Length * 32
                sa = sa + ruiA.Length
            ElseIf Strings.Left(st, 1) = "Ò" Then       '２乗
                ' Ò and Ó draw a raised 2 or 3 in fntt, 12 px above the baseline, and advance 12
                ' px.
                g.DrawString("2", fntt, Brushes.Black, xx + xw + 3, yy - 12)
                xw = xw + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ó" Then       '３乗
                g.DrawString("3", fntt, Brushes.Black, xx + xw + 3, yy - 12)
                xw = xw + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "~" Then       'レ点
                ' ~ and ¡ draw the fntt glyphs "3" and "4" on the baseline rather than raised.
                g.DrawString("3", fntt, Brushes.Black, xx + xw + 3, yy)
                xw = xw + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "¡" Then       'レ下
                g.DrawString("4", fntt, Brushes.Black, xx + xw + 3, yy)
                xw = xw + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Í" Then       '（
                ' Clearing the bitmap keeps the previous bracket from showing through; the
                ' negative x shifts the glyph left inside the 50 px tile. Opening brackets advance
                ' 11 px, closing ones 12.
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("(", fnt, Brushes.Black, -7, 0)
                g.DrawImage(bmp1, xx + xw + 5, yy - 12, 50, 200)

                xw = xw + 11
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ì" Then       '）
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString(")", fnt, Brushes.Black, -4, 0)
                g.DrawImage(bmp1, xx + xw + 3, yy - 12, 50, 200)
                xw = xw + 14 - 5 + 3
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ú" Then       '｛
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("{", fnt, Brushes.Black, -7, 0)
                g.DrawImage(bmp1, xx + xw + 5, yy - 12, 50, 200)

                xw = xw + 11
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ù" Then       '｝
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("}", fnt, Brushes.Black, -4, 0)
                g.DrawImage(bmp1, xx + xw + 3, yy - 12, 50, 200)
                xw = xw + 14 - 5 + 3
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "&" Then       'ルート
                ' Same delimiter extraction as for $, but with &. The √ takes 22 px and the
                ' content is then laid out character by character behind it.
                st = st.Remove(0, 1) + "   "
                ir = st.IndexOf("&")
                ruiA = Strings.Left(st, ir)
                ruiB = ""
                For t = 1 To ruiA.Length + 2
                    ruiB = ruiB + " "
                Next
                st = st.Remove(0, ir) + ruiB

                g.DrawString("√", fnt, Brushes.Black, xx + xw + 3, yy)
                xw = xw + 22

                ' listE remembers where the content starts, so the overbar drawn after the loop
                ' spans from the end of the √ to the final pen position.
                listE = xw
                ' Each pass draws and drops the first character of ruiA: ^ becomes a baseline 2 in
                ' fntt, characters from ( to 9 take 14 px, and anything else 28 px.
                For y = 1 To ruiA.Length
                    If Strings.Left(ruiA, 1) >= "a" And Strings.Left(ruiA, x) < "{" Then    '英小文字
                        g.DrawString(Strings.Left(ruiA, 1), fntcc, Brushes.Black, xx + xw, yy - 6 + 2)
                        If Strings.Left(ruiA, 1) = "m" Or Strings.Left(ruiA, 1) = "w" Then
                            xw = xw + 22
                        Else
                            xw = xw + 15
                        End If
                        sa = sa + 1
                    ElseIf Strings.Left(ruiA, 1) = "^" Then       '２乗
                        g.DrawString("2", fntt, Brushes.Black, xx + xw + 3, yy)
                        xw = xw + 12
                        sa = sa + 1
                    Else
                        g.DrawString(Strings.Left(ruiA, 1), fnt, Brushes.Black, xx + xw, yy)
                        If Strings.Left(ruiA, 1) >= "(" And Strings.Left(ruiA, x) < ":" Then    '半角記号
                            xw = xw + 14
                            sa = sa + 1
                        Else
                            xw = xw + 28
                            sa = sa + 1
                        End If
                    End If

                    ruiA = ruiA.Remove(0, 1)
                Next

                ' Overbar 1 px below yy, from listE to the end of the content. Example: with xw =
                ' 0 on entry, the √ moves xw to 22 and a content of "3" ends at 36, so the bar
                ' runs from xx+22 to xx+36.
                g.DrawLine(pen1b, xx + listE, yy + 1, xx + xw, yy + 1)
            ElseIf Strings.Left(st, 1) = "@" Then       'ふりがな（@）
                ' The @ group is drawn in fnt as one string, 16 px per character.
                st = st.Remove(0, 1) + "   "
                ir = st.IndexOf("@")
                ruiA = Strings.Left(st, ir)
                ruiB = ""
                For t = 1 To ruiA.Length + 2
                    ruiB = ruiB + " "
                Next
                st = st.Remove(0, ir) + ruiB
                g.DrawString(ruiA, fnt, Brushes.Black, xx + xw + 3, yy)
                xw = xw + ruiA.Length * 16
                sa = sa + ruiA.Length
            ElseIf Strings.Left(st, 1) = "¢" Then       'ふりがな（¢）
                st = st.Remove(0, 1) + "   "
                ir = st.IndexOf("¢")
                ruiA = Strings.Left(st, ir)
                ruiB = ""
                For t = 1 To ruiA.Length + 2
                    ruiB = ruiB + " "
                Next
                st = st.Remove(0, ir) + ruiB
                g.DrawString(ruiA, fnt, Brushes.Black, xx + xw + 3, yy)
                ' The ¢ group is drawn like @ and adds an upper half-ellipse (185° to 355°)
                ' starting 8 px in: 24 px wide for two characters, 36 px for any other length.
                If ruiA.Length = 2 Then
                    g.DrawArc(pen1b, xx + xw + 8, yy - 2, 24, 10, 185, 170)
                Else
                    g.DrawArc(pen1b, xx + xw + 8, yy - 2, 36, 10, 185, 170)
                End If
                xw = xw + ruiA.Length * 16
                sa = sa + ruiA.Length
            ElseIf Strings.Left(st, 1) = "Æ" Then       '±
                ' ± is built from a + drawn 2 px high and a - drawn 8 px low at the same x,
                ' advancing 17 px.
                g.DrawString("+", fnt, Brushes.Black, xx + xw + 3, yy - 2)
                g.DrawString("-", fnt, Brushes.Black, xx + xw + 3, yy + 8)
                xw = xw + 17
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "^" Then       '２乗
                ' ^ draws a 2 in fntt on the baseline, unlike Ò, which raises it 12 px.
                g.DrawString("2", fntt, Brushes.Black, xx + xw + 3, yy)
                xw = xw + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ò" Then       '２乗
                g.DrawString("2", fntt, Brushes.Black, xx + xw + 3, yy - 12)
                xw = xw + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ó" Then       '３乗
                g.DrawString("3", fntt, Brushes.Black, xx + xw + 3, yy - 12)
                xw = xw + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "#" Then       '分数
                ' ruiA becomes the text before /, ruiB the text up to the closing #, and st is
                ' left starting at that # with trailing spaces to cover the consumed characters.
                st = st.Remove(0, 1) + "  "

                ir = st.IndexOf("/")
                ruiA = Strings.Left(st, ir)
                st = st.Remove(0, ir + 1) + "                   　  "

                ir = st.IndexOf("#")
                ruiB = Strings.Left(st, ir)
                st = st.Remove(0, ir) + "                    　 "

                xw = xw + 2
                ' A numerator of exactly "0" draws a lone 0, and a denominator of exactly "1"
                ' draws the numerator inline at 15 px per character; only other cases are stacked.
                If ruiA = "0" Then
                    g.DrawString("0", fnt, Brushes.Black, xx + xw, yy)
                    xw = xw + 15
                    sa = sa + 1
                ElseIf ruiB = "1" Then
                    g.DrawString(ruiA, fnt, Brushes.Black, xx + xw, yy)
                    xw = xw + ruiA.Length * 15
                    sa = sa + ruiA.ToString.Length
                Else
                    ' Stacked layout: numerator baseline at yy-12, bar at yy+13. The shorter part
                    ' is centred by shifting it 7 px per character of length difference; here that
                    ' is the numerator, by ofs = (lenB−lenA)*7, so 1/12 gives ofs = 7.
                    If ruiA.ToString.Length < ruiB.ToString.Length Then

                        ofs = (ruiB.ToString.Length - ruiA.ToString.Length) * 7
                        xi = xx + xw + 5
                        listC = 0
                        listD = 0
                        listB = 0
                        ir = 0
                        listE = 0
                        ' xi is an absolute x pen for the numerator. On a √, listA marks where the
                        ' radicand starts and listB counts the characters from the √ to the end; a
                        ' later + or - sets listE so the root bar stops there.
                        For t = 0 To ruiA.Length - 1
                            If ruiA.Substring(t, 1) = "√" Then
                                g.DrawString("√", fnt, Brushes.Black, xi + ofs, yy - 12)
                                listD = xi + 15 + 5
                                xi = xi + 15 + 2
                                listC = 6
                                ir = 2
                                listA = xi
                                listB = ruiA.Length - ruiA.IndexOf("√")
                            Else
                                If ruiA.Substring(t, 1) = "Æ" Then
                                    g.DrawString("+", fnt, Brushes.Black, xi + ofs, yy - 14)
                                    g.DrawString("-", fnt, Brushes.Black, xi + ofs, yy - 4)
                                    xi = xi + 14
                                Else
                                    If ruiA.Substring(t, 1) = "^" Then       '２乗
                                        g.DrawString("2", fntt, Brushes.Black, xi + ofs + 4, yy - 12)
                                        xi = xi + 10
                                    Else
                                        If ruiA.Substring(t, 1) >= "a" And ruiA.Substring(t, 1) <= "z" Then    '英小文字
                                            g.DrawString(ruiA.Substring(t, 1), fntcc, Brushes.Black, xi + ofs, yy - 12 - 5 + 2)
                                        Else
                                            g.DrawString(ruiA.Substring(t, 1), fnt, Brushes.Black, xi + ofs, yy - 12)
                                        End If
                                        xi = xi + 14
                                    End If
                                End If
                                If listC = 6 Then
                                    If ruiA.Substring(t, 1) = "+" Or ruiA.Substring(t, 1) = "-" Then
                                        listE = xi + 5 - 14
                                    End If
                                End If
                            End If
                        Next

                        ' The root bar runs to a + or - after the √ (listE), or else over the
                        ' rest of the numerator.
                        If ruiA.IndexOf("√") >= 0 Then
                            g.DrawLine(pen1b, listA + ofs, yy - 11, If(listE > 0, listE, listA + 15 * listB - 7) + ofs, yy - 11)
                        End If

                        ' Denominator characters sit on a fixed 15 px grid from xx+xw+5, whatever
                        ' the glyph width. ß and á draw a √ with a 10 or 25 px overbar.
                        For y = 0 To ruiB.Length - 1
                            If ruiB.Substring(y, 1) >= "a" And ruiB.Substring(y, 1) <= "z" Then    '英小文字
                                g.DrawString(ruiB.Substring(y, 1), fntcc, Brushes.Black, xx + xw + 5 + 15 * y, yy + 18 + 5 - 12 - 5 + 2)
                            ElseIf ruiB.Substring(y, 1) = "^" Then       '２乗
                                g.DrawString("2", fntt, Brushes.Black, xx + xw + 5 + 15 * y, yy + 18 + 5 - 12 + 2)
                            ElseIf ruiB.Substring(y, 1) = "ß" Then
                                g.DrawString("√", fnt, Brushes.Black, xx + xw + 5 + 15 * y, yy + 18 + 5 - 8)
                                ' ver stays True for the rest of the line. Later denominator
                                ' characters are then drawn 4 px lower, at yy + 15 instead of yy +
                                ' 11.
                                ver = True
                                g.DrawLine(pen1b, xx + xw + 15 + 15 * (y + 1), yy + 18 + 7 - 9, xx + xw + 15 + 15 * (y + 1) + 10, yy + 18 + 7 - 9)
                            ElseIf ruiB.Substring(y, 1) = "á" Then
                                g.DrawString("√", fnt, Brushes.Black, xx + xw + 5 + 15 * y, yy + 18 + 5 - 8)
                                ver = True
                                g.DrawLine(pen1b, xx + xw + 15 + 15 * (y + 1), yy + 18 + 7 - 9, xx + xw + 15 + 15 * (y + 1) + 25, yy + 18 + 7 - 9)
                            Else
                                If ver = False Then
                                    g.DrawString(ruiB.Substring(y, 1), fnt, Brushes.Black, xx + xw + 5 + 15 * y, yy + 18 + 5 - 12)
                                    g.DrawString(ruiB.Substring(y, 1), fnt, Brushes.Black, xx + xw + 5 + 15 * y, yy + 18 + 5 - 12)
                                Else
                                    g.DrawString(ruiB.Substring(y, 1), fnt, Brushes.Black, xx + xw + 5 + 15 * y, yy + 18 + 5 - 8)
                                End If
                            End If
                        Next

                        ' The bar length follows the denominator: t = 13 per character + 5, and
                        ' the bar runs to t+13. For 1/12, t = 31, the bar spans xw+5 to xw+44 and
                        ' xw advances by t+12 = 43; sa counts the longer part plus one.
                        t = ruiB.ToString.Length * 13 + 5
                        g.DrawLine(pen1b, xx + xw + 5, yy + 18 + 7 - 12, xx + xw + t + 13, yy + 18 + 7 - 12)

                        xw = xw + t + 7 + 5
                        sa = sa + ruiB.ToString.Length + 1
                    Else
                        ' The numerator is at least as long, so it starts flush at xx+xw+5, and
                        ' the denominator is pushed right by ofs = (lenA−lenB)*7, plus ir = 2 when
                        ' the numerator holds a √. For example, 12/3 gives ofs = 7.
                        ofs = (ruiA.ToString.Length - ruiB.ToString.Length) * 7
                        xi = xx + xw + 5
                        listC = 0
                        listD = 0
                        listB = 0
                        ir = 0
                        listE = 0
                        For t = 0 To ruiA.Length - 1

                            If ruiA.Substring(t, 1) = "√" Then
                                g.DrawString("√", fnt, Brushes.Black, xi, yy - 12)
                                listD = xi + 15 + 5
                                xi = xi + 15 + 2
                                listC = 6
                                ir = 2
                            Else
                                If ruiA.Substring(t, 1) = "Æ" Then
                                    g.DrawString("+", fnt, Brushes.Black, xi, yy - 14)
                                    g.DrawString("-", fnt, Brushes.Black, xi, yy - 4)
                                    xi = xi + 14
                                Else
                                    If ruiA.Substring(t, 1) = "^" Then       '２乗
                                        g.DrawString("2", fntt, Brushes.Black, xi + 4, yy - 12)
                                        xi = xi + 10
                                    Else
                                        If ruiA.Substring(t, 1) >= "a" And ruiA.Substring(t, 1) <= "z" Then    '英小文字
                                            g.DrawString(ruiA.Substring(t, 1), fntcc, Brushes.Black, xi, yy - 12 - 5)
                                        Else
                                            g.DrawString(ruiA.Substring(t, 1), fnt, Brushes.Black, xi, yy - 12)
                                        End If
                                        xi = xi + 14
                                    End If
                                End If
                            End If
                            If listC = 6 Then
                                If ruiA.Substring(t, 1) = "+" Or ruiA.Substring(t, 1) = "-" Then
                                    listE = xi + 5 - 14
                                End If
                            End If
                        Next

                        ' listD lies 20 px past where the √ began. The root bar ends at the last +
                        ' or - seen after it (listE), or else 5 px past the last numerator
                        ' character.
                        If listC = 6 Then
                            listB = xi + 5
                            If listB > listE And listE > 0 Then
                                g.DrawLine(pen1b, listD, yy - 11, listE, yy - 11)
                            Else
                                g.DrawLine(pen1b, listD, yy - 11, listB, yy - 11)
                            End If
                        End If

                        For y = 0 To ruiB.Length - 1
                            If ruiB.Substring(y, 1) >= "a" And ruiB.Substring(y, 1) <= "z" Then    '英小文字
                                g.DrawString(ruiB.Substring(y, 1), fntcc, Brushes.Black, xx + xw + 5 + ofs + ir + 15 * y, yy + 18 + 5 - 12 - 5 + 2)
                            ElseIf ruiB.Substring(y, 1) = "^" Then       '２乗
                                g.DrawString("2", fntt, Brushes.Black, xx + xw + 5 + ofs + ir + 15 * y, yy + 18 + 5 - 12 + 2)
                            ElseIf ruiB.Substring(y, 1) = "ß" Then
                                g.DrawString("√", fnt, Brushes.Black, xx + xw + 5 + ofs + ir + 15 * y, yy + 18 + 5 - 8)
                                ver = True
                                g.DrawLine(pen1b, xx + xw + 15 + ofs + ir + 15 * (y + 1), yy + 18 + 7 - 9, xx + xw + 15 + ofs + ir + 15 * (y + 1) + 10, yy + 18 + 7 - 9)
                            ElseIf ruiB.Substring(y, 1) = "á" Then
                                g.DrawString("√", fnt, Brushes.Black, xx + xw + 5 + ofs + ir + 15 * y, yy + 18 + 5 - 8)
                                ver = True
                                g.DrawLine(pen1b, xx + xw + 15 + ofs + ir + 15 * (y + 1), yy + 18 + 7 - 9, xx + xw + 15 + ofs + ir + 15 * (y + 1) + 25, yy + 18 + 7 - 9)
                            Else
                                If ver = False Then
                                    g.DrawString(ruiB.Substring(y, 1), fnt, Brushes.Black, xx + xw + 5 + ofs + ir + 15 * y, yy + 18 + 5 - 12)
                                Else
                                    g.DrawString(ruiB.Substring(y, 1), fnt, Brushes.Black, xx + xw + 5 + ofs + ir + 15 * y, yy + 18 + 5 - 8)
                                End If
                            End If
                        Next

                        ' The bar length follows the numerator: t = 14 per character + 5, widened
                        ' by listC = 6 when a √ is present. For 12/3, t = 33, the bar spans xw+5
                        ' to xw+40 and xw advances by t+7+listC = 40.
                        t = ruiA.ToString.Length * 14 + 5
                        g.DrawLine(pen1b, xx + xw + 5, yy + 18 + 7 - 12, xx + xw + t + 7 + listC, yy + 18 + 7 - 12)

                        xw = xw + t + 7 + 5 + listC - 5
                        sa = sa + ruiA.ToString.Length + 1
                    End If
                End If
            Else
                ' Any other character is drawn in fnt on the baseline. When LenB returns the same
                ' count as its length, it is narrow (14 px, one sa unit); otherwise it is wide (28
                ' px, two units), except ° which advances only 12 px but still counts two.
                g.DrawString(Strings.Left(st, 1), fnt, Brushes.Black, xx + xw, yy)
                If Strings.Left(st, 1).Length = LenB(Strings.Left(st, 1)) Then
                    xw = xw + 14
                    sa = sa + 1
                Else
                    If Strings.Left(st, 1) = "°" Then
                        xw = xw + 12
                    Else
                        xw = xw + 28
                    End If
                    sa = sa + 2
                End If
            End If

            ' The line wraps after this character once sa reaches 2·su or xw passes 27·su px; su =
            ' 10 wraps at 20 units or past 270 px. A following 。，,｡ is hung on the current line;
            ' the added space keeps st's length while the two Removes drop both the current
            ' character and the punctuation.
            If sa >= su * 2 Or xw > 27 * su Then
                If Mid(st, 2, 1) = "。" Or Mid(st, 2, 1) = "，" Or Mid(st, 2, 1) = "," Or Mid(st, 2, 1) = "｡" Then
                    g.DrawString(Mid(st, 2, 1), fnt, Brushes.Black, xx + xw, yy)
                    st = st + " "
                    st = st.Remove(0, 1)
                End If
                ir = xw
                sa = 0
                yy = yy + yh
                xw = 0
            End If

            ' Drops the character just handled; for group markers st was already cut back, so this
            ' removes their closing delimiter.
            st = st.Remove(0, 1)
        Next

        ' Only the scratch bitmap and its Graphics are released; g is not disposed here.
        g1.Dispose()
        bmp1.Dispose()
    End Sub

End Class
