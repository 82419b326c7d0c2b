' Draws a string of marked-up math notation onto the form's Graphics g3, and computes a least
' common multiple. Gyou23 consumes st from the front, one leading character per pass. Plain
' characters are drawn and move the pen. Marker characters switch to italic, bold, root,
' arc-topped, fraction, ± or enlarged-bracket drawing. Paired markers swallow everything up to
' their closing mate in a single pass. The pen position xx1, the width-unit count sa, the text top
' cy and the root flag ver carry across passes, and sa, xx1 and cy drive line wrapping. Smallbai
' stands alone and shares no state with Gyou23.
Partial Public Class Form71
    ''' <summary>
    ''' Draws st starting at (xx, yy + 12), reading one marker or character per pass and moving down
    ''' 40 px whenever su is reached. g3, the fonts and pen1b must already be set; the output goes
    ''' to g3.
    ''' </summary>
    Public Sub Gyou23(ByVal xx As Integer, ByVal yy As Integer, ByVal st As String, ByVal su As Integer)
        Dim cx As Integer, xx1 As Integer, kyori As Integer, i As Integer
        Dim sa As Integer, u As Integer
        Dim keta As Integer, keta2 As Integer, keta3 As Integer, xx2 As Integer, tempx As Integer
        Dim su5 As Integer, hh As Integer, hh2 As Integer, L As Integer
        Dim h As Integer, tty As String, tty2 As String
        Dim cy As Integer
        Dim ver As Boolean, sasa As Integer
        ' bmp1 is scratch space used only by the four bracket branches; g1 draws into it, and both
        ' are disposed when the loop finishes.
        Dim bmp1 As New Bitmap(50, 100)
        'Bitmap作成時にPixelFormatを指定しない
        Dim g1 As Graphics = Graphics.FromImage(bmp1)

        '変数に格納
        cx = 40
        ' cy is the top of the current line's text. Fraction numerators are drawn 12 px above it,
        ' so the first line starts 12 px below yy to leave room for a raised numerator.
        cy = 12 + yy
        xx1 = 0
        sa = 0
        ' ver is read only when drawing fraction denominators. Þ sets it, Ý clears it, and a ß or
        ' á inside a denominator also sets it.
        ver = False
        ' The pass count is fixed at st's length on entry, but paired markers use up several
        ' characters in one pass. Those branches append blanks so that the leftover passes read
        ' padding instead of calling Remove on an empty string. Example: "$ab$c" runs five passes:
        ' pass 1 draws "ab", pass 2 draws "c", and passes 3 to 5 read padding.
        For u = 1 To st.Length
            If Strings.Left(st, 1) = "Þ" Then '根号スタート
                ' Þ and Ý draw nothing and move neither xx1 nor sa.
                ver = True
            ElseIf Strings.Left(st, 1) = "Ý" Then '根号終了
                ver = False

            ElseIf Strings.Left(st, 1) >= "a" And Strings.Left(st, u) < "{" Then 'small単語

                ' Lowercase letters use fntcc, drawn 4 px above cy. m and w advance 22 px and
                ' other letters 15 px, each counting one unit.
                g3.DrawString(Strings.Left(st, 1), fntcc, Brushes.Black, CSng(xx + xx1), CSng(cy - 6 + 2))
                If Strings.Left(st, 1) = "m" Or Strings.Left(st, 1) = "w" Then
                    xx1 = xx1 + 22
                Else
                    xx1 = xx1 + 15
                End If
                sa = sa + 1

            ElseIf Strings.Left(st, 1) = "$" Then 'イタリック

                ' Italic run "$text$". After the opening marker is removed, the text up to the
                ' next $ goes into tty. Removing tty leaves the closing $ at the front, and the
                ' Remove at the end of the pass discards it. If no closing $ exists, IndexOf
                ' returns -1 and Strings.Left throws.
                st = st.Remove(0, 1)
                st = st + "   "
                xx2 = st.IndexOf("$")
                tty = Strings.Left(st, xx2)
                tty2 = ""
                For h = 1 To tty.Length + 2
                    tty2 = tty2 + " "
                Next
                st = st.Remove(0, xx2)
                st = st + tty2
                g3.DrawString(tty, fnti, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy))
                ' Each italic character advances 32 px and counts one unit, regardless of glyph
                ' width.
                xx1 = xx1 + tty.Length * 32
                sa = sa + tty.Length

            ElseIf Strings.Left(st, 1) = "Ò" Then 'round
                ' Ò and Ó draw a small 2 or 3 raised 12 px, in the exponent position.
                g3.DrawString("2", fntt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy - 12))
                xx1 = xx1 + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ó" Then 'round
                g3.DrawString("3", fntt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy - 12))
                xx1 = xx1 + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "~" Then '塗りつぶし新修正
                ' ~ and ¡ draw a small 3 or 4 on the text line instead, not raised; ^ further down
                ' does the same with 2.
                g3.DrawString("3", fntt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy))
                xx1 = xx1 + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "¡" Then '塗りつぶし新修正
                g3.DrawString("4", fntt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy))
                xx1 = xx1 + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Í" Then '丸括弧

                ' bmp1 is reused for every bracket, so it is cleared to white first. The
                ' 50x100 image is drawn stretched to 50x200, which doubles the bracket's height so
                ' it spans a stacked fraction. It also paints over whatever g3 already shows in
                ' that block.
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("(", fnt, Brushes.Black, -7, 0)
                g3.DrawImage(bmp1, xx + xx1 + 5, cy - 12, 50, 200)

                ' The net advance is 11 px for ( and {, and 12 px for ) and }, even though the
                ' stretched bracket image is 50 px wide.
                xx1 = xx1 + 14 - 5 - 3 + 5 - 3 + 3
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ì" Then '丸括弧
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString(")", fnt, Brushes.Black, -4, 0)
                g3.DrawImage(bmp1, xx + xx1 + 3, cy - 12, 50, 200)
                xx1 = xx1 + 14 - 5 + 3
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ú" Then '中括弧
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("{", fnt, Brushes.Black, -7, 0)
                g3.DrawImage(bmp1, xx + xx1 + 5, cy - 12, 50, 200)
                xx1 = xx1 + 14 - 5 - 3 + 5 - 3 + 3
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ù" Then '中括弧

                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("}", fnt, Brushes.Black, -4, 0)
                g3.DrawImage(bmp1, xx + xx1 + 3, cy - 12, 50, 200)
                xx1 = xx1 + 14 - 5 + 3
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "&" Then '根号

                ' Root run "&text&". It is parsed and padded the same way as the $ run, then drawn
                ' as √ followed by each character of the radicand.
                st = st.Remove(0, 1)
                st = st + "   "
                xx2 = st.IndexOf("&")
                tty = Strings.Left(st, xx2)
                tty2 = ""
                For L = 1 To tty.Length + 2
                    tty2 = tty2 + " "
                Next
                st = st.Remove(0, xx2)
                st = st + tty2
                g3.DrawString("√", fnt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy))

                xx1 = xx1 + 22
                ' sasa keeps the x position just past the √, where the overline over the radicand
                ' begins.
                sasa = xx1
                For h = 1 To tty.Length
                    If Strings.Left(tty, 1) >= "a" And Strings.Left(tty, u) < "{" Then

                        g3.DrawString(Strings.Left(tty, 1), fntcc, Brushes.Black, CSng(xx + xx1), CSng(cy - 6 + 2))
                        If Strings.Left(tty, 1) = "m" Or Strings.Left(tty, 1) = "w" Then
                            xx1 = xx1 + 22
                        Else
                            xx1 = xx1 + 15
                        End If
                        sa = sa + 1
                    ElseIf Strings.Left(tty, 1) = "^" Then

                        g3.DrawString("2", fntt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy))
                        xx1 = xx1 + 12
                        sa = sa + 1
                    Else
                        g3.DrawString(Strings.Left(tty, 1), fnt, Brushes.Black, CSng(xx + xx1), CSng(cy))
                        ' Characters that sort from ( to 9 (digits, both parentheses, *, +, comma,
                        ' -, period, /) advance 14 px. Every other non-letter advances 28 px.
                        If Strings.Left(tty, 1) >= "(" And Strings.Left(tty, u) < ":" Then
                            xx1 = xx1 + 14
                            sa = sa + 1
                        Else
                            xx1 = xx1 + 28
                            sa = sa + 1
                        End If
                    End If
                    ' tty is shortened each step, so Left(tty, 1) reads the next radicand
                    ' character.
                    tty = tty.Remove(0, 1)
                Next

                ' The overline is drawn at cy + 1 from sasa to the final xx1, so its length
                ' follows the radicand's drawn width.
                g3.DrawLine(pen1b, xx + sasa, cy + 1, xx + xx1, cy + 1)

            ElseIf Strings.Left(st, 1) = "@" Then 'normaly太字
                ' Bold run "@text@". It is parsed like the $ run and drawn in fnt at 16 px per
                ' character.
                st = st.Remove(0, 1)
                st = st + "   "
                xx2 = st.IndexOf("@")
                tty = Strings.Left(st, xx2)
                tty2 = ""
                For h = 1 To tty.Length + 2
                    tty2 = tty2 + " "
                Next
                st = st.Remove(0, xx2)
                st = st + tty2
                g3.DrawString(tty, fnt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy))
                xx1 = xx1 + tty.Length * 16
                sa = sa + tty.Length
            ElseIf Strings.Left(st, 1) = "¢" Then 'underline付き太字新修正
                st = st.Remove(0, 1)
                st = st + "   "
                xx2 = st.IndexOf("¢") '新修正
                tty = Strings.Left(st, xx2)
                tty2 = ""
                For h = 1 To tty.Length + 2
                    tty2 = tty2 + " "
                Next
                st = st.Remove(0, xx2)
                st = st + tty2
                g3.DrawString(tty, fnt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy))
                ' The text is topped by an arc. Its bounding ellipse starts 8 px in and is 10 px
                ' tall, and the sweep from 185° through 355° keeps the upper half. The arc is 24
                ' px wide for a two-character run and 36 px wide otherwise.
                If tty.Length = 2 Then
                    g3.DrawArc(pen1b, xx + xx1 + 8, cy - 2, 24, 10, 185, 170)
                Else
                    g3.DrawArc(pen1b, xx + xx1 + 8, cy - 2, 24 + 12, 10, 185, 170)
                End If
                xx1 = xx1 + tty.Length * 16
                sa = sa + tty.Length
            ElseIf Strings.Left(st, 1) = "Æ" Then '+-

                ' Æ stacks + over a - drawn 10 px lower, forming ±, and advances 17 px.
                g3.DrawString("+", fnt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy - 2))
                g3.DrawString("-", fnt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy + 8))
                xx1 = xx1 + 17
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "^" Then '2乗

                g3.DrawString("2", fntt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy))
                xx1 = xx1 + 12
                sa = sa + 1

            ElseIf Strings.Left(st, 1) = "Ò" Then 'round
                g3.DrawString("2", fntt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy - 12))
                xx1 = xx1 + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ó" Then 'round
                g3.DrawString("3", fntt, Brushes.Black, CSng(xx + xx1 + 3), CSng(cy - 12))
                xx1 = xx1 + 12
                sa = sa + 1

            ElseIf Strings.Left(st, 1) = "#" Then '#

                ' Fraction "#num/den#". The numerator goes into tty and the denominator into tty2.
                ' Remove(0, xx2 + 1) drops the numerator and the slash, and the closing # is left
                ' for the end-of-pass Remove. A missing slash or closing # makes IndexOf return
                ' -1, and Strings.Left then throws.
                st = st.Remove(0, 1)
                st = st + "  "
                xx2 = st.IndexOf("/")
                tty = Strings.Left(st, xx2)
                st = st.Remove(0, xx2 + 1)
                ' This blank padding, and the one after the denominator, covers the passes freed
                ' by swallowing the whole fraction at once.
                st = st + "                                       　  " '新修正    33　
                xx2 = st.IndexOf("#")
                tty2 = Strings.Left(st, xx2)
                st = st.Remove(0, xx2)
                st = st + "                                    　 " '新修正   32
                xx1 = xx1 + 2

                ' A numerator of "0" draws just 0. A denominator of "1" draws the numerator as a
                ' whole number at 15 px per character. Neither case draws a bar.
                If tty = "0" Then 'nextの約分の入らない分数 1/2 etc…
                    g3.DrawString("0", fnt, Brushes.Black, CSng(xx + xx1), CSng(cy))
                    xx1 = xx1 + 15
                    sa = sa + 1

                ElseIf tty2 = "1" Then '通分対象
                    g3.DrawString(tty, fnt, Brushes.Black, CSng(xx + xx1), CSng(cy))
                    xx1 = xx1 + tty.Length * 15
                    sa = sa + tty.ToString.Length
                Else
                    ' The stacked form puts the numerator at cy - 12, the denominator at cy + 11
                    ' and the bar at cy + 13. The shorter part is shifted right 7 px per character
                    ' of length difference. Example: numerator "1" over denominator "12" gives
                    ' keta3 = 7.
                    If tty.ToString.Length < tty2.ToString.Length Then
                        'small
                        keta3 = (tty2.ToString.Length - tty.ToString.Length) * 7
                        xx2 = xx + xx1 + 5
                        tempx = 0
                        hh2 = 0
                        hh = 0
                        su5 = 0
                        keta2 = 0
                        For i = 0 To tty.Length - 1
                            ' A √ in the numerator sets tempx = 6 to request an overline and sets
                            ' hh2 to its start, 20 px past the √'s left edge. It also sets keta2 =
                            ' 2, which only the longer-numerator branch uses to shift the
                            ' denominator.
                            If tty.Substring(i, 1) = "√" Then 'tty=small
                                g3.DrawString("√", fnt, Brushes.Black, CSng(xx2 + keta3), CSng(cy - 12))
                                hh2 = xx2 + 15 + 5
                                xx2 = xx2 + 15 + 2
                                tempx = 6
                                keta2 = 2
                            ElseIf tty.Substring(i, 1) = "Æ" Then 'small +-
                                g3.DrawString("+", fnt, Brushes.Black, CSng(xx2 + keta3), CSng(cy - 14))
                                g3.DrawString("-", fnt, Brushes.Black, CSng(xx2 + keta3), CSng(cy - 4))
                                xx2 = xx2 + 14
                            ElseIf tty.Substring(i, 1) = "^" Then 'small^
                                g3.DrawString("2", fntt, Brushes.Black, CSng(xx2 + keta3 + 4), CSng(cy - 12 + 2))
                                xx2 = xx2 + 10
                            ElseIf tty.Substring(i, 1) >= "a" And tty.Substring(i, 1) <= "z" Then 'tty=small
                                'small
                                g3.DrawString(tty.Substring(i, 1), fntcc, Brushes.Black, CSng(xx2 + keta3), CSng(cy - 12 - 5 + 2))
                                xx2 = xx2 + 14
                            Else
                                g3.DrawString(tty.Substring(i, 1), fnt, Brushes.Black, CSng(xx2 + keta3), CSng(cy - 12))
                                xx2 = xx2 + 14
                            End If
                            ' After a root, each later + or - moves su5 to 5 px past that sign's
                            ' left edge, so the overline ends at the last sign. Trace from a √ at
                            ' X: hh2 = X+20 and xx2 = X+17; "3" moves xx2 to X+31; "+" moves it to
                            ' X+45 and sets su5 = X+36. The line therefore spans X+20 to X+36.
                            If tempx = 6 Then
                                If tty.Substring(i, 1) = "+" Or tty.Substring(i, 1) = "-" Then
                                    su5 = xx2 + 5 - 14
                                End If
                            End If
                        Next
                        If tempx = 6 Then g3.DrawLine(pen1b, hh2 + keta3, cy - 11, If(su5 > 0, su5, xx2 + 5) + keta3, cy - 11)
                        '----------small分数の分母の表示---------
                        For i = 0 To tty2.Length - 1
                            If tty2.Substring(i, 1) >= "a" And tty2.Substring(i, 1) <= "z" Then 'tty=small
                                'small
                                g3.DrawString(tty2.Substring(i, 1), fntcc, Brushes.Black, CSng(xx + xx1 + 5 + 15 * i), CSng(23 + cy - 12 - 5 + 2))
                            ElseIf tty2.Substring(i, 1) = "^" Then
                                '2乗
                                g3.DrawString("2", fntt, Brushes.Black, CSng(xx + xx1 + 5 + 15 * i), CSng(23 + cy - 12 + 2))
                            ElseIf tty2.Substring(i, 1) = "ß" Then
                                '平方根
                                g3.DrawString("√", fnt, Brushes.Black, CSng(xx + xx1 + 5 + 15 * i), CSng(23 + cy - 12 + 4))
                                ' ver stays True for the rest of the call unless a Ý follows, so
                                ' later denominator characters in this call are drawn 4 px lower,
                                ' under the root.
                                ver = True
                                ' The radicand overline starts 10 px into the grid cell after the
                                ' √ and is 10 px long. For á on the next branch it is 25 px long.
                                g3.DrawLine(pen1b, xx + xx1 + 15 + 15 * (i + 1), 25 + cy - 12 + 3, xx + xx1 + 15 + 15 * (i + 1) + 10, 25 + cy - 12 + 3)
                            ElseIf tty2.Substring(i, 1) = "á" Then
                                g3.DrawString("√", fnt, Brushes.Black, CSng(xx + xx1 + 5 + 15 * i), CSng(23 + cy - 12 + 4))
                                ver = True
                                g3.DrawLine(pen1b, xx + xx1 + 15 + 15 * (i + 1), 25 + cy - 12 + 3, xx + xx1 + 15 + 15 * (i + 1) + 25, 25 + cy - 12 + 3)
                            Else
                                If ver = False Then
                                    g3.DrawString(tty2.Substring(i, 1), fnt, Brushes.Black, CSng(xx + xx1 + 5 + 15 * i), CSng(23 + cy - 12))
                                    g3.DrawString(tty2.Substring(i, 1), fnt, Brushes.Black, CSng(xx + xx1 + 5 + 15 * i), CSng(23 + cy - 12))
                                Else
                                    g3.DrawString(tty2.Substring(i, 1), fnt, Brushes.Black, CSng(xx + xx1 + 5 + 15 * i), CSng(23 + cy - 12 + 4))
                                End If
                            End If
                        Next
                        ' Here the bar follows the longer denominator: keta = 13 per character +
                        ' 5, the bar spans 5 to keta + 13, and xx1 advances by keta + 12. Example:
                        ' denominator "12" gives keta = 31, a bar from 5 to 44 px and an advance
                        ' of 43. sa grows by the denominator's length + 1.
                        keta = tty2.ToString.Length * 13 + 5
                        g3.DrawLine(pen1b, xx + xx1 + 5, 25 + cy - 12, xx + xx1 + keta + 13, 25 + cy - 12)
                        xx1 = xx1 + keta + 7 + 5
                        sa = sa + tty2.ToString.Length + 1
                    Else
                        ' When the numerator is at least as long, the denominator is the part
                        ' shifted right, by keta3 plus keta2 if the numerator contains a root. The
                        ' numerator itself is drawn without an offset.
                        keta3 = (tty.ToString.Length - tty2.ToString.Length) * 7
                        xx2 = xx + xx1 + 5

                        tempx = 0
                        hh2 = 0
                        hh = 0
                        su5 = 0
                        keta2 = 0
                        '------------------------
                        For i = 0 To tty.Length - 1
                            If tty.Substring(i, 1) = "√" Then
                                g3.DrawString("√", fnt, Brushes.Black, CSng(xx2), CSng(cy - 12))
                                hh2 = xx2 + 15 + 5
                                xx2 = xx2 + 15 + 2
                                tempx = 6
                                keta2 = 2
                            ElseIf tty.Substring(i, 1) = "Æ" Then
                                g3.DrawString("+", fnt, Brushes.Black, CSng(xx2), CSng(cy - 14))
                                g3.DrawString("-", fnt, Brushes.Black, CSng(xx2), CSng(cy - 4))
                                xx2 = xx2 + 14
                            ElseIf tty.Substring(i, 1) = "^" Then
                                g3.DrawString("2", fntt, Brushes.Black, CSng(xx2 + 4), CSng(cy - 12))
                                xx2 = xx2 + 10
                            ElseIf tty.Substring(i, 1) >= "a" And tty.Substring(i, 1) <= "z" Then
                                'small
                                g3.DrawString(tty.Substring(i, 1), fntcc, Brushes.Black, CSng(xx2), CSng(cy - 12 - 5 + 2))
                                xx2 = xx2 + 14
                            Else
                                g3.DrawString(tty.Substring(i, 1), fnt, Brushes.Black, CSng(xx2), CSng(cy - 12))
                                xx2 = xx2 + 14
                            End If
                            If tempx = 6 Then
                                If tty.Substring(i, 1) = "+" Or tty.Substring(i, 1) = "-" Then
                                    su5 = xx2 + 5 - 14
                                End If
                            End If
                        Next
                        '----------------------------------
                        If tempx = 6 Then
                            hh = xx2 + 5
                            ' su5 shortens the overline only when a sign was found and it lies
                            ' before the numerator's end point hh.
                            If (hh > su5) And su5 > 0 Then
                                g3.DrawLine(pen1b, hh2, cy - 11, su5, cy - 11)
                            Else
                                g3.DrawLine(pen1b, hh2, cy - 11, hh, cy - 11)
                            End If

                        End If
                        For i = 0 To tty2.Length - 1

                            If tty2.Substring(i, 1) >= "a" And tty2.Substring(i, 1) <= "z" Then
                                'small
                                g3.DrawString(tty2.Substring(i, 1), fntcc, Brushes.Black, CSng(xx + xx1 + 5 + keta3 + keta2 + 15 * i), CSng(23 + cy - 12 - 5 + 2))
                            ElseIf tty2.Substring(i, 1) = "^" Then
                                g3.DrawString("2", fntt, Brushes.Black, CSng(xx + xx1 + 5 + keta3 + keta2 + 15 * i), CSng(23 + cy - 12 + 2))
                            ElseIf tty2.Substring(i, 1) = "ß" Then
                                g3.DrawString("√", fnt, Brushes.Black, CSng(xx + xx1 + 5 + keta3 + keta2 + 15 * i), CSng(23 + cy - 12 + 4))
                                ver = True
                                g3.DrawLine(pen1b, xx + xx1 + 15 + keta3 + keta2 + 15 * (i + 1), 25 + cy - 12 + 3, xx + xx1 + 15 + keta3 + keta2 + 15 * (i + 1) + 10, 25 + cy - 12 + 3)
                            ElseIf tty2.Substring(i, 1) = "á" Then
                                g3.DrawString("√", fnt, Brushes.Black, CSng(xx + xx1 + 5 + keta3 + keta2 + 15 * i), CSng(23 + cy - 12 + 4))
                                ver = True
                                g3.DrawLine(pen1b, xx + xx1 + 15 + keta3 + keta2 + 15 * (i + 1), 25 + cy - 12 + 3, xx + xx1 + 15 + keta3 + keta2 + 15 * (i + 1) + 25, 25 + cy - 12 + 3)
                            Else
                                If ver = False Then
                                    g3.DrawString(tty2.Substring(i, 1), fnt, Brushes.Black, CSng(xx + xx1 + 5 + keta3 + keta2 + 15 * i), CSng(23 + cy - 12))
                                Else
                                    g3.DrawString(tty2.Substring(i, 1), fnt, Brushes.Black, CSng(xx + xx1 + 5 + keta3 + keta2 + 15 * i), CSng(23 + cy - 12 + 4))
                                End If
                            End If
                        Next
                        ' Here the bar follows the numerator: keta = 14 per character + 5, widened
                        ' by tempx when a root is present, and xx1 advances by keta + 7 + tempx.
                        ' Example: "√3" over "2" gives keta = 33, a bar from 5 to 46 px and an
                        ' advance of 46.
                        keta = tty.ToString.Length * 14 + 5
                        g3.DrawLine(pen1b, xx + xx1 + 5, 25 + cy - 12, xx + xx1 + keta + 7 + tempx, 25 + cy - 12)
                        xx1 = xx1 + keta + 7 + 5 + tempx - 5
                        sa = sa + tty.ToString.Length + 1
                    End If
                End If
            Else
                g3.DrawString(Strings.Left(st, 1), fnt, Brushes.Black, CSng(xx + xx1), CSng(cy))
                ' Any other character is drawn in fnt on the text line. When LenB equals its
                ' length, it advances 14 px and counts one unit. Otherwise it counts two units and
                ' advances 28 px, or 12 px for °.
                If Strings.Left(st, 1).Length = LenB(Strings.Left(st, 1)) Then
                    xx1 = xx1 + 14
                    sa = sa + 1
                Else
                    If Strings.Left(st, 1) = "°" Then
                        xx1 = xx1 + 12
                    Else
                        xx1 = xx1 + 28
                    End If
                    sa = sa + 2
                End If
            End If

            ' sa counts half-width units, so the line wraps after su*2 units or beyond 27*su px.
            ' For example, su = 20 wraps at 40 units or beyond 540 px.
            If (sa >= su * 2 Or xx1 > 27 * su) Then 'su

                ' Mid(st, 2, 1) is the character after the current one; after a paired marker,
                ' that is the character following the closing mate. If it is a full stop or comma,
                ' it is drawn at the end of the line being closed. Removing one extra character
                ' here, with a space appended to keep the length, keeps it from opening the next
                ' line.
                If Mid(st, 2, 1) = "。" Or Mid(st, 2, 1) = "，" Or Mid(st, 2, 1) = "," Or Mid(st, 2, 1) = "｡" Then
                    g3.DrawString(Mid(st, 2, 1), fnt, Brushes.Black, CSng(xx + xx1), CSng(cy))
                    st = st + " "
                    st = st.Remove(0, 1)
                End If
                kyori = xx1
                sa = 0

                ' Each wrap moves down cx = 40 px and returns to x = xx.
                cy = cy + cx
                xx1 = 0
            End If
            ' This drops the character handled in this pass. After a paired marker, that is the
            ' closing mate left at the front of st.
            st = st.Remove(0, 1)

        Next

        g1.Dispose()
        bmp1.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the least common multiple of aa and bb, computed as their product divided by the
    ''' common divisor m found below. Example: 4 and 6 give 12.
    ''' </summary>
    Public Function Smallbai(ByVal aa As Integer, ByVal bb As Integer) As Integer

        Dim m As Integer, n As Integer, sm As Integer
        sm = 1
        ' Every divisor of aa is tried, so m is the largest common divisor. m is at least 1, since
        ' every value is divisible by 1. If either argument is 0, the result is 0.
        Do While sm <= Math.Max(1, Math.Abs(aa))
            If aa Mod sm = 0 And bb Mod sm = 0 Then
                m = sm
            End If
            sm = sm + 1
        Loop
        ' / produces a Double, but m divides both arguments, so converting back to Integer is
        ' exact. Dividing before multiplying means only an lcm beyond Integer range overflows.
        ' Trace for 4 and 6: m = 2, aa = 2, bb = 3, n = 2 * 3 * 2 = 12. A single negative argument
        ' gives a negative result, e.g. -4 and 6 give -12.
        aa = aa / m
        bb = bb / m
        n = aa * bb * m
        Smallbai = n
    End Function

End Class
