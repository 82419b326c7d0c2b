Partial Public Class Form71
    ''' <summary>
    ''' Draws st starting at (xx, yy) on g, using the class fonts and pen1b, which must already be
    ''' set. A line wraps once sa reaches su*2 half-width units or zxx passes 27*su px. For
    ''' example, su = 20 wraps at 40 units or past 540 px.
    ''' </summary>
    Sub Gyou2(ByVal xx As Integer, ByVal yy As Integer, ByVal st As String, ByVal su As Integer)
        Dim sa As Integer, zyy As Integer, zxx As Integer
        Dim kai As Integer

        Dim txt1 As String, txt2 As String, btx As String
        Dim zzll1 As Integer, zzxx1 As Integer
        Dim zz11 As Integer

        Dim hanko As Integer
        Dim len3 As Integer
        Dim kari As Integer
        Dim zz1 As Integer, gg3 As Integer
        Dim gg As Integer, gg2 As Integer
        Dim gg11 As Integer, gg111 As Integer, gg4 As Integer
        Dim aa As Integer, bb As Integer

        Dim bmp1 As Bitmap

        ' An empty string returns before the scratch bitmap is created, so nothing needs disposing
        ' on that path.
        If st = "" Then Exit Sub

        ' This is the scratch canvas for the four bracket glyphs. It is cleared to white before
        ' each use and drawn onto g at double height.
        bmp1 = New Bitmap(50, 100)   'Bitmapオブジェクトを作成
        Dim g1 As Graphics = Graphics.FromImage(bmp1)

        Dim ver As Boolean = False

        Dim zz111 As Integer
        ' This is the line pitch: each wrap moves yy down 40 px.
        kai = 40

        ' The 12 px shift places the top row of a stacked fraction, which is drawn at yy - 12, at
        ' the caller's yy.
        yy = 12 + yy        '最初の設定
        zxx = 0
        sa = 0

        ' The upper bound is read once, so the loop runs as many passes as st had characters at
        ' entry, even when a span consumes several characters in one pass. The space padding added
        ' by the span branches keeps st from running empty, where Remove(0, 1) would throw.
        For zz111 = 1 To st.Length
            ' Þ and Ý switch ver on and off. ver decides whether bottom-row fraction characters sit
            ' at yy-8 or yy-12.
            If Strings.Left(st, 1) = "Þ" Then
                ver = True
            ElseIf Strings.Left(st, 1) = "Ý" Then
                ver = False
            ElseIf Strings.Left(st, 1) >= "a" And Strings.Left(st, zz111) < "{" Then   'アルファベット小文字のとき
                ' Lowercase letters use fntcc raised 4 px. The letters m and w advance 22 px,
                ' every other letter advances 15 px, and each counts as one unit in sa.
                g.DrawString(Strings.Left(st, 1), fntcc, Brushes.Black, xx + zxx, yy - 6 + 2)
                If Strings.Left(st, 1) = "m" Or Strings.Left(st, 1) = "w" Then
                    zxx = zxx + 22
                Else
                    zxx = zxx + 15
                End If
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "$" Then
                ' In the span form $text$, the opening $ is dropped and three spaces are appended.
                ' Without a closing $, IndexOf gives -1 and Strings.Left throws.
                st = st.Remove(0, 1) + "   "
                gg4 = st.IndexOf("$")
                txt1 = Strings.Left(st, gg4)
                btx = ""
                For zz11 = 1 To txt1.Length + 2
                    btx = btx + " "
                Next
                ' Cutting up to the closing $ and adding txt1.Length + 2 spaces leaves the closing
                ' $ in front, so the loop-end Remove drops it. For $ab$, four characters go in one
                ' pass, and the 3 + 4 added spaces cover the three passes this frees.
                st = st.Remove(0, gg4) + btx
                g.DrawString(txt1, fnti, Brushes.Black, xx + zxx + 3, yy)
                ' Each span character advances 32 px and one sa unit, whatever its drawn width in
                ' fnti.
                zxx = zxx + txt1.Length * 32
                sa = sa + txt1.Length
            ElseIf Strings.Left(st, 1) = "Ò" Then
                ' Ò and Ó draw a small 2 or 3 raised to yy - 12. Each advances 12 px and one unit.
                g.DrawString("2", fntt, Brushes.Black, xx + zxx + 3, yy - 12)
                zxx = zxx + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ó" Then
                g.DrawString("3", fntt, Brushes.Black, xx + zxx + 3, yy - 12)
                zxx = zxx + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "~" Then
                ' ~ and ¡ draw a small 3 or 4 at yy, level with ordinary text rather than raised.
                g.DrawString("3", fntt, Brushes.Black, xx + zxx + 3, yy)
                zxx = zxx + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "¡" Then
                g.DrawString("4", fntt, Brushes.Black, xx + zxx + 3, yy)
                zxx = zxx + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Í" Then
                ' The bitmap is repainted white before each bracket so the previous glyph does not
                ' show through. The glyph is drawn at x = -7 for opening brackets and x = -4 for
                ' closing ones.
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("(", fnt, Brushes.Black, -7, 0)
                ' DrawImage stretches the 50 x 100 bitmap to 50 x 200, doubling the bracket's
                ' height from yy - 12 down. The white background is copied too, over that 50 x 200
                ' area of g.
                g.DrawImage(bmp1, xx + zxx + 5, yy - 12, 50, 200)
                '丸括弧の符号は上の線が必要で、ほかに大きくなる
                zxx = zxx + 11
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ì" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString(")", fnt, Brushes.Black, -4, 0)
                g.DrawImage(bmp1, xx + zxx + 3, yy - 12, 50, 200)
                '丸括弧の符号は上の線が必要で、ほかに大きくなる
                zxx = zxx + (14 - 5) + 3
                ' Closing brackets advance 14 - 5 + 3 = 12 px, against 11 px for opening ones, and
                ' each bracket counts as one sa unit.
                sa = sa + 1

            ElseIf Strings.Left(st, 1) = "Ú" Then
                ' The braces Ú and Ù follow the bracket steps exactly, with { and } drawn in place
                ' of ( and ).
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("{", fnt, Brushes.Black, -7, 0)
                g.DrawImage(bmp1, xx + zxx + 5, yy - 12, 50, 200)

                zxx = zxx + 11
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ù" Then

                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("}", fnt, Brushes.Black, -4, 0)
                g.DrawImage(bmp1, xx + zxx + 3, yy - 12, 50, 200)
                zxx = zxx + 14 - 5 + 3
                sa = sa + 1

            ElseIf Strings.Left(st, 1) = "&" Then   '文字として&ルートを使うとき
                ' The root span &text& is cut out as in the $ branch. It is then drawn after a √,
                ' with a bar over the radicand.
                st = st.Remove(0, 1) + "   "
                gg4 = st.IndexOf("&")
                txt1 = Strings.Left(st, gg4)
                btx = ""
                For zz11 = 1 To txt1.Length + 2
                    btx = btx + " "
                Next
                st = st.Remove(0, gg4) + btx
                ' The √ takes 22 px, and zzxx1 keeps the offset where the radicand starts so the
                ' overline can begin there.
                g.DrawString("√", fnt, Brushes.Black, xx + zxx + 3, yy)
                zxx = zxx + 22
                zzxx1 = zxx  'zzxxの計算のために必要
                For zzll1 = 1 To txt1.Length
                    ' Radicand characters use the same widths as the main loop. Lowercase letters
                    ' take 15 or 22 px, ^ is a small 2 at 12 px, characters from ( through 9 take
                    ' 14 px, and anything else takes 28 px. Every character adds one sa unit.
                    If Strings.Left(txt1, 1) >= "a" And Strings.Left(txt1, zz111) < "{" Then   'アルファベット小文字のとき
                        g.DrawString(Strings.Left(txt1, 1), fntcc, Brushes.Black, xx + zxx, yy - 6 + 2)
                        If Strings.Left(txt1, 1) = "m" Or Strings.Left(txt1, 1) = "w" Then
                            zxx = zxx + 22
                        Else
                            zxx = zxx + 15
                        End If
                        sa = sa + 1
                    ElseIf Strings.Left(txt1, 1) = "^" Then 'もし^のときは、bbがすでにある
                        g.DrawString("2", fntt, Brushes.Black, xx + zxx + 3, yy)
                        zxx = zxx + 12
                        sa = sa + 1
                    Else
                        g.DrawString(Strings.Left(txt1, 1), fnt, Brushes.Black, xx + zxx, yy)
                        If Strings.Left(txt1, 1) >= "(" And Strings.Left(txt1, zz111) < ":" Then   '一文字の符号のとき
                            zxx = zxx + 14
                            sa = sa + 1
                        Else
                            zxx = zxx + 28
                            sa = sa + 1
                        End If
                    End If
                    ' Dropping the drawn character lets Left(txt1, 1) see the next one.
                    txt1 = txt1.Remove(0, 1)
                Next
                ' The overline runs at yy + 1 from the radicand start to the final offset, so its
                ' length is the sum of the advances. For &ab& it is 30 px.
                g.DrawLine(pen1b, xx + zzxx1, yy + 1, xx + zxx, yy + 1)

            ElseIf Strings.Left(st, 1) = "@" Then  'ふりがなのとき
                ' The span @text@ is cut out as in the $ branch and drawn in fnt, advancing 16 px
                ' and one unit per character.
                st = st.Remove(0, 1) + "   "
                gg4 = st.IndexOf("@")
                txt1 = Strings.Left(st, gg4)
                btx = ""
                For zz11 = 1 To txt1.Length + 2
                    btx = btx + " "
                Next
                st = st.Remove(0, gg4) + btx


                g.DrawString(txt1, fnt, Brushes.Black, xx + zxx + 3, yy)

                zxx = zxx + txt1.Length * 16
                sa = sa + txt1.Length
            ElseIf Strings.Left(st, 1) = "¢" Then  ' 次の文字の下に波線をひく
                ' The span ¢text¢ is cut out the same way and drawn in fnt at 16 px per character.
                st = st.Remove(0, 1) + "   "
                gg4 = st.IndexOf("¢")
                txt1 = Strings.Left(st, gg4)
                btx = ""
                For zz11 = 1 To txt1.Length + 2
                    btx = btx + " "
                Next
                st = st.Remove(0, gg4) + btx

                g.DrawString(txt1, fnt, Brushes.Black, xx + zxx + 3, yy)
                ' The arc runs from angle 185 to 355, the upper half of a 10 px tall ellipse
                ' starting at yy - 2. It is 24 px wide for two characters and 36 px for any other
                ' length.
                If txt1.Length = 2 Then
                    g.DrawArc(pen1b, xx + zxx + 8, yy - 2, 24, 10, 185, 170)
                Else
                    g.DrawArc(pen1b, xx + zxx + 8, yy - 2, 36, 10, 185, 170)
                End If

                zxx = zxx + txt1.Length * 16
                sa = sa + txt1.Length
            ElseIf Strings.Left(st, 1) = "Æ" Then  'プラスマイナス
                ' ± is a plus drawn 2 px up and a minus 8 px down in the same cell, advancing 17
                ' px.
                g.DrawString("+", fnt, Brushes.Black, xx + zxx + 3, yy - 2)
                g.DrawString("-", fnt, Brushes.Black, xx + zxx + 3, yy + 8)
                zxx = zxx + 17
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "^" Then
                ' ^ draws a small 2 at yy, not raised like Ò, and advances 12 px.
                g.DrawString("2", fntt, Brushes.Black, xx + zxx + 3, yy)
                zxx = zxx + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ò" Then
                g.DrawString("2", fntt, Brushes.Black, xx + zxx + 3, yy - 12)
                zxx = zxx + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "Ó" Then
                g.DrawString("3", fntt, Brushes.Black, xx + zxx + 3, yy - 12)
                zxx = zxx + 12
                sa = sa + 1
            ElseIf Strings.Left(st, 1) = "#" Then '文字を二段に重ねるとき。/は上下の区切り。

                ' In the stacked form #top/bottom#, the top text runs to the first / and the
                ' bottom text to the next #. If either separator is missing, IndexOf gives -1 and
                ' Strings.Left throws.
                st = st.Remove(0, 1) + "  "

                gg = st.IndexOf("/")
                txt1 = Strings.Left(st, gg)
                ' The long padding after each cut, which includes a full-width space, keeps st
                ' ahead of the fixed pass count. The closing # stays in front for the loop-end
                ' Remove.
                st = st.Remove(0, gg + 1) + "                   　  "
                gg = st.IndexOf("#")
                txt2 = Strings.Left(st, gg)
                st = st.Remove(0, gg) + "                    　 "

                ' Every stacked item starts 2 px after the previous content.
                zxx = zxx + 2

                ' A top of 0 draws only 0, and a bottom of 1 draws only the top. So #0/5# shows 0
                ' and #7/1# shows 7, both without a bar.
                If txt1 = "0" Then
                    g.DrawString("0", fnt, Brushes.Black, xx + zxx, yy)
                    zxx = zxx + 15
                    sa = sa + 1
                ElseIf txt2 = "1" Then
                    g.DrawString(txt1, fnt, Brushes.Black, xx + zxx, yy)
                    zxx = zxx + txt1.Length * 15
                    sa = sa + txt1.ToString.Length
                Else
                    ' A strictly shorter top row is centred over the bottom by 7 px per missing
                    ' character. For example, #1/123# shifts the top row 14 px right.
                    If txt1.ToString.Length < txt2.ToString.Length Then


                        'ここから下は、縦に積む場合の処理のサブルーチン

                        gg3 = (txt2.ToString.Length - txt1.ToString.Length) * 7
                        ' gg11 is the running x of the top row. aa becomes 6 once a √ appears,
                        ' len3 marks where the radicand starts, and gg111 marks where a later + or
                        ' - ends the overline.
                        gg11 = xx + zxx + 5
                        aa = 0
                        bb = 0
                        gg = 0
                        gg2 = 0 : gg111 = 0

                        For zz1 = 0 To txt1.Length - 1
                            If txt1.Substring(zz1, 1) = "√" Then
                                g.DrawString("√", fnt, Brushes.Black, gg11 + gg3, yy - 12)
                                bb = gg11 + 15 + 5
                                gg11 = gg11 + 15 + 2
                                aa = 6
                                gg2 = 2
                                len3 = gg11
                                ' kari counts the characters from the √ to the end of the top row.
                                ' The overline below is 15 * kari - 7 px long, so √23 gives 3 * 15
                                ' - 7 = 38 px, unless a + or - after the root ends it (gg111).
                                kari = txt1.Length - txt1.IndexOf("√")
                            ElseIf txt1.Substring(zz1, 1) = "Æ" Then  'プラスマイナスのとき
                                g.DrawString("+", fnt, Brushes.Black, gg11 + gg3, yy - 14)
                                g.DrawString("-", fnt, Brushes.Black, gg11 + gg3, yy - 4)
                                gg11 = gg11 + 14
                            ElseIf txt1.Substring(zz1, 1) = "^" Then
                                g.DrawString("2", fntt, Brushes.Black, gg11 + gg3 + 4, yy - 12)
                                gg11 = gg11 + 10
                            ElseIf txt1.Substring(zz1, 1) >= "a" And txt1.Substring(zz1, 1) <= "z" Then   'アルファベット小文字のとき
                                g.DrawString(txt1.Substring(zz1, 1), fntcc, Brushes.Black, gg11 + gg3, yy - 12 - 5 + 2)
                                gg11 = gg11 + 14
                            Else
                                g.DrawString(txt1.Substring(zz1, 1), fnt, Brushes.Black, gg11 + gg3, yy - 12)
                                gg11 = gg11 + 14
                            End If
                            ' After a √, each + or - stores its own start + 5 in gg111, so with
                            ' several signs the last one sets the overline end.
                            If aa = 6 Then
                                If txt1.Substring(zz1, 1) = "+" Or txt1.Substring(zz1, 1) = "-" Then
                                    gg111 = gg11 + 5 - 14
                                End If
                            End If
                        Next

                        ' The root overline sits at yy - 11, and both of its ends take the
                        ' centring shift gg3.
                        If txt1.IndexOf("√") >= 0 Then g.DrawLine(pen1b, len3 + gg3, yy - 11, If(gg111 > 0, gg111, len3 + 15 * kari - 7) + gg3, yy - 11)

                        ' Bottom characters sit on a fixed 15 px grid from xx + zxx + 5, 23 px
                        ' below the top row. Lowercase letters use fntcc raised 3 px, and ^ is a
                        ' small 2 lowered 2 px.
                        For zy = 0 To txt2.Length - 1
                            If txt2.Substring(zy, 1) >= "a" And txt2.Substring(zy, 1) <= "z" Then   'アルファベット小文字のとき
                                g.DrawString(txt2.Substring(zy, 1), fntcc, Brushes.Black, xx + zxx + 5 + 15 * zy, 23 + yy - 12 - 5 + 2)

                            ElseIf txt2.Substring(zy, 1) = "^" Then
                                g.DrawString("2", fntt, Brushes.Black, xx + zxx + 5 + 15 * zy, 23 + yy - 12 + 2)
                            ElseIf txt2.Substring(zy, 1) = "ß" Then   '小問と平方根＿と中数
                                ' ß and á draw a root in the bottom row with a 10 px or 25 px
                                ' overline. They set ver, which lowers later bottom characters by 4
                                ' px for the rest of this call.
                                g.DrawString("√", fnt, Brushes.Black, xx + zxx + 5 + 15 * zy, 23 + yy - 8)
                                ver = True
                                ' The ß overline is 10 px long and the á overline 25 px. Each
                                ' starts 10 px into the next grid cell, at yy + 16, 3 px below the
                                ' fraction bar.
                                g.DrawLine(pen1b, xx + zxx + 15 + 15 * (zy + 1), 25 + yy - 9, xx + zxx + 15 + 15 * (zy + 1) + 10, 25 + yy - 9)
                            ElseIf txt2.Substring(zy, 1) = "á" Then '平方根＿と中数

                                g.DrawString("√", fnt, Brushes.Black, xx + zxx + 5 + 15 * zy, 23 + yy - 8)
                                ver = True
                                g.DrawLine(pen1b, xx + zxx + 15 + 15 * (zy + 1), 25 + yy - 9, xx + zxx + 15 + 15 * (zy + 1) + 25, 25 + yy - 9)
                            Else
                                If ver = False Then
                                    g.DrawString(txt2.Substring(zy, 1), fnt, Brushes.Black, xx + zxx + 5 + 15 * zy, 23 + yy - 12)
                                    g.DrawString(txt2.Substring(zy, 1), fnt, Brushes.Black, xx + zxx + 5 + 15 * zy, 23 + yy - 12)
                                Else
                                    g.DrawString(txt2.Substring(zy, 1), fnt, Brushes.Black, xx + zxx + 5 + 15 * zy, 23 + yy - 8)
                                End If


                            End If
                        Next
                        ' Here the bar width follows the bottom row: hanko is 13 px per bottom
                        ' character + 5, the bar runs from +5 to hanko + 13, and zxx grows by
                        ' hanko + 12. For #1/123#, hanko = 44, the bar spans 52 px, and zxx moves
                        ' 56 px.
                        hanko = txt2.ToString.Length * 13 + 5
                        g.DrawLine(pen1b, xx + zxx + 5, 25 + yy - 12, xx + zxx + hanko + 13, 25 + yy - 12)
                        zxx = zxx + hanko + 7 + 5
                        sa = sa + txt2.ToString.Length + 1
                    Else '1段目が長いとき

                        ' When the top row is as long as or longer than the bottom, the bottom row
                        ' is centred instead. The shift is 7 px per character of difference, plus
                        ' gg2 = 2 px after a √ in the top row.
                        gg3 = (txt1.ToString.Length - txt2.ToString.Length) * 7
                        gg11 = xx + zxx + 5
                        aa = 0
                        bb = 0
                        gg = 0
                        gg2 = 0 : gg111 = 0

                        For zz1 = 0 To txt1.Length - 1
                            If txt1.Substring(zz1, 1) = "√" Then
                                ' In this branch the top row takes no gg3 shift, and lowercase
                                ' letters sit 2 px higher than in the shorter-top branch.
                                g.DrawString("√", fnt, Brushes.Black, gg11, yy - 12)
                                ' bb is where the overline starts, 20 px past the √'s x.
                                bb = gg11 + 15 + 5
                                gg11 = gg11 + 15 + 2
                                aa = 6
                                gg2 = 2
                            ElseIf txt1.Substring(zz1, 1) = "Æ" Then  'プラスマイナスのとき
                                g.DrawString("+", fnt, Brushes.Black, gg11, yy - 14)
                                g.DrawString("-", fnt, Brushes.Black, gg11, yy - 4)
                                gg11 = gg11 + 14
                            ElseIf txt1.Substring(zz1, 1) = "^" Then
                                g.DrawString("2", fntt, Brushes.Black, gg11 + 4, yy - 12)
                                gg11 = gg11 + 10
                            ElseIf txt1.Substring(zz1, 1) >= "a" And txt1.Substring(zz1, 1) <= "z" Then   'アルファベット小文字のとき
                                g.DrawString(txt1.Substring(zz1, 1), fntcc, Brushes.Black, gg11, yy - 12 - 5)
                                gg11 = gg11 + 14
                            Else
                                g.DrawString(txt1.Substring(zz1, 1), fnt, Brushes.Black, gg11, yy - 12)
                                gg11 = gg11 + 14
                            End If
                            If aa = 6 Then
                                If txt1.Substring(zz1, 1) = "+" Or txt1.Substring(zz1, 1) = "-" Then
                                    gg111 = gg11 + 5 - 14
                                End If
                            End If
                        Next

                        ' The overline runs from bb to 5 px past the top row's end. It stops
                        ' instead at gg111 when a sign after the root has set it and gg111 lies
                        ' before that end.
                        If aa = 6 Then
                            gg4 = gg11 + 5
                            If gg4 > gg111 And gg111 > 0 Then
                                g.DrawLine(pen1b, bb, yy - 11, gg111, yy - 11)
                            Else
                                g.DrawLine(pen1b, bb, yy - 11, gg4, yy - 11)
                            End If
                        End If


                        For zy = 0 To txt2.Length - 1
                            If txt2.Substring(zy, 1) >= "a" And txt2.Substring(zy, 1) <= "z" Then   'アルファベット小文字のとき
                                g.DrawString(txt2.Substring(zy, 1), fntcc, Brushes.Black, xx + zxx + 5 + gg3 + gg2 + 15 * zy, 23 + yy - 12 - 5 + 2)
                            ElseIf txt2.Substring(zy, 1) = "^" Then
                                g.DrawString("2", fntt, Brushes.Black, xx + zxx + 5 + gg3 + gg2 + 15 * zy, 23 + yy - 12 + 2)
                            ElseIf txt2.Substring(zy, 1) = "ß" Then   '小問と平方根＿と中数
                                g.DrawString("√", fnt, Brushes.Black, xx + zxx + 5 + gg3 + gg2 + 15 * zy, 23 + yy - 8)
                                ver = True
                                g.DrawLine(pen1b, xx + zxx + 15 + gg3 + gg2 + 15 * (zy + 1), 25 + yy - 9, xx + zxx + 15 + gg3 + gg2 + 15 * (zy + 1) + 10, 25 + yy - 9)
                            ElseIf txt2.Substring(zy, 1) = "á" Then '平方根＿と中数
                                g.DrawString("√", fnt, Brushes.Black, xx + zxx + 5 + gg3 + gg2 + 15 * zy, 23 + yy - 8)
                                ver = True
                                g.DrawLine(pen1b, xx + zxx + 15 + gg3 + gg2 + 15 * (zy + 1), 25 + yy - 9, xx + zxx + 15 + gg3 + gg2 + 15 * (zy + 1) + 25, 25 + yy - 9)
                            Else
                                If ver = False Then
                                    g.DrawString(txt2.Substring(zy, 1), fnt, Brushes.Black, xx + zxx + 5 + gg3 + gg2 + 15 * zy, 23 + yy - 12)
                                Else
                                    g.DrawString(txt2.Substring(zy, 1), fnt, Brushes.Black, xx + zxx + 5 + gg3 + gg2 + 15 * zy, 23 + yy - 8)
                                End If

                            End If
                        Next
                        ' Here the bar uses 14 px per top character + 5, and a √ adds aa = 6. For
                        ' #12/3#, hanko = 33, the bar spans 35 px from +5 to +40, zxx moves 40 px,
                        ' and sa grows by 3.
                        hanko = txt1.ToString.Length * 14 + 5
                        g.DrawLine(pen1b, xx + zxx + 5, 25 + yy - 12, xx + zxx + hanko + 7 + aa, 25 + yy - 12)

                        zxx = zxx + hanko + 7 + 5 + aa - 5
                        sa = sa + txt1.ToString.Length + 1
                    End If

                End If
            Else
                ' Any other character is drawn in fnt at yy. If LenB returns the same count as the
                ' character's length, it advances 14 px and one unit. Otherwise it advances 28 px
                ' and two units, except ° which advances 12 px but still counts two.
                g.DrawString(Strings.Left(st, 1), fnt, Brushes.Black, xx + zxx, yy)
                If Strings.Left(st, 1).Length = LenB(Strings.Left(st, 1)) Then
                    zxx = zxx + 14
                    sa = sa + 1
                Else
                    If Strings.Left(st, 1) = "°" Then
                        zxx = zxx + 12
                    Else
                        zxx = zxx + 28
                    End If
                    sa = sa + 2
                End If

            End If

            '送り

            '全角が２、あるいはsuが２なら全角数で判断する。
            'あるいは１ならAnscii数で判断。
            If sa >= su * 2 Or zxx > 27 * su Then
                ' This is the wrap test after each pass. When the next character is 。，, or ｡, it
                ' is drawn at the end of this line instead of starting the next one.
                If Mid(st, 2, 1) = "。" Or Mid(st, 2, 1) = "，" Or Mid(st, 2, 1) = "," Or Mid(st, 2, 1) = "｡" Then
                    g.DrawString(Mid(st, 2, 1), fnt, Brushes.Black, xx + zxx, yy)
                    ' Appending a space and removing the current character, plus the loop-end
                    ' Remove, drops two characters in one pass while keeping the pass count
                    ' covered.
                    st = st + " "
                    st = st.Remove(0, 1)
                End If
                zyy = zxx
                sa = 0
                ' The next line starts 40 px lower, at offset 0, with sa cleared.
                yy = yy + kai
                zxx = 0

            End If

            ' Every pass ends by dropping the character just handled, or the closing marker a span
            ' branch left in front.
            st = st.Remove(0, 1)

        Next
        ' The scratch bitmap and its Graphics are released only here, after the loop completes.
        g1.Dispose()
        bmp1.Dispose()
    End Sub

End Class
