Partial Public Class Form11
    Sub Gyou2(xx As Integer, yy As Integer, st As String, su As Integer)
        ' ptr1a is the x offset in pixels from xx for the next glyph on the current line, and ptr1
        ' counts width units on that line. Wrapping uses both and resets both. siz is the step
        ' between lines.
        Dim set1, siz, ptr1a, lf1, i, ptr1, ptr2, ptr3, ptr4, ptr5, ptr6, outadd As Integer
        Dim wk1, wk2, wk4 As String
        ' An empty string returns before the scratch bitmap and its Graphics are created, so
        ' nothing needs disposing.
        If st = "" Then Exit Sub
        ' Scratch bitmap for the tall bracket glyphs. Each bracket branch clears it to white,
        ' draws one glyph, then paints it onto g stretched from 50x100 to 50x200, so the bracket
        ' is twice as tall as text.
        Dim bmp1 As New Bitmap(50, 100)
        Dim g1 As Graphics = Graphics.FromImage(bmp1)
        Dim ver As Boolean = False
        siz = 40
        ' Moves the baseline 12 px down, so numerators and raised digits drawn at yy - 12 land at
        ' the y the caller passed.
        yy = 12 + yy
        ptr1a = 0
        ptr1 = 0
        Dim n, ptr8, ptr9 As Integer
        For n = 1 To st.Length
            ' "Þ" and "Ý" only switch ver and draw nothing. They still count as one pass.
            If Microsoft.VisualBasic.Left(st, 1) = "Þ" Then
                ver = True
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ý" Then
                ver = False
            ElseIf Microsoft.VisualBasic.Left(st, 1) >= "a" And Microsoft.VisualBasic.Left(st, n) < "{" Then
                g.DrawString(Microsoft.VisualBasic.Left(st, 1), fntcc, Brushes.Black, xx + ptr1a, yy - 6 + 2)
                If Microsoft.VisualBasic.Left(st, 1) = "m" Or Microsoft.VisualBasic.Left(st, 1) = "w" Then
                    ptr1a = ptr1a + 22
                Else
                    ptr1a = ptr1a + 15
                End If
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "$" Then
                st = st.Remove(0, 1) + "   "
                ptr2 = st.IndexOf("$")
                wk1 = Microsoft.VisualBasic.Left(st, ptr2)
                wk4 = ""
                For lf1 = 1 To wk1.Length + 2
                    wk4 = wk4 + " "
                Next
                st = st.Remove(0, ptr2) + wk4
                ' The whole run is drawn in fnti and advanced 32 px per character, one unit each.
                g.DrawString(wk1, fnti, Brushes.Black, xx + ptr1a + 3, yy)
                ptr1a = ptr1a + (wk1.Length * 32)
                ptr1 = ptr1 + wk1.Length
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ò" Then
                ' The digit goes in the small font fntt, 12 px above the baseline, with a 12 px
                ' advance.
                g.DrawString("2", fntt, Brushes.Black, xx + ptr1a + 3, yy - 12)
                ptr1a = ptr1a + 12
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ó" Then
                g.DrawString("3", fntt, Brushes.Black, xx + ptr1a + 3, yy - 12)
                ptr1a = ptr1a + 12
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "~" Then
                ' Same small-font digit as above, but on the baseline.
                g.DrawString("3", fntt, Brushes.Black, xx + ptr1a + 3, yy)
                ptr1a = ptr1a + 12
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "¡" Then
                g.DrawString("4", fntt, Brushes.Black, xx + ptr1a + 3, yy)
                ptr1a = ptr1a + 12
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Í" Then
                ' Í and Ú are drawn at -7 in the bitmap and placed 5 px in, advancing 11 px. Ì and
                ' Ù are drawn at -4, placed 3 px in, and advance 14 - 5 + 3 = 12 px.
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("(", fnt, Brushes.Black, -7, 0)
                g.DrawImage(bmp1, xx + ptr1a + 5, yy - 12, 50, 200)
                ptr1a = ptr1a + 11
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ì" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString(")", fnt, Brushes.Black, -4, 0)
                g.DrawImage(bmp1, xx + ptr1a + 3, yy - 12, 50, 200)
                ptr1a = ptr1a + 14 - 5 + 3
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ú" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("{", fnt, Brushes.Black, -7, 0)
                g.DrawImage(bmp1, xx + ptr1a + 5, yy - 12, 50, 200)
                ptr1a = ptr1a + 11
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ù" Then
                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                g1.DrawString("}", fnt, Brushes.Black, -4, 0)
                g.DrawImage(bmp1, xx + ptr1a + 3, yy - 12, 50, 200)
                ptr1a = ptr1a + 14 - 5 + 3
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "&" Then
                st = st.Remove(0, 1) + "   "
                ptr2 = st.IndexOf("&")
                wk1 = Microsoft.VisualBasic.Left(st, ptr2)
                wk4 = ""
                For lf1 = 1 To wk1.Length + 2
                    wk4 = wk4 + " "
                Next
                st = st.Remove(0, ptr2) + wk4
                g.DrawString("√", fnt, Brushes.Black, xx + ptr1a + 3, yy)
                ptr1a = ptr1a + 22
                ptr6 = ptr1a
                For lf1 = 1 To wk1.Length
                    If Microsoft.VisualBasic.Left(wk1, 1) >= "a" And Microsoft.VisualBasic.Left(wk1, n) < "{" Then
                        g.DrawString(Microsoft.VisualBasic.Left(wk1, 1), fntcc, Brushes.Black, xx + ptr1a, yy - 6 + 2)
                        If Microsoft.VisualBasic.Left(wk1, 1) = "m" Or Microsoft.VisualBasic.Left(wk1, 1) = "w" Then
                            ptr1a = ptr1a + 22
                        Else
                            ptr1a = ptr1a + 15
                        End If
                        ptr1 = ptr1 + 1
                    ElseIf Microsoft.VisualBasic.Left(wk1, 1) = "^" Then
                        g.DrawString("2", fntt, Brushes.Black, xx + ptr1a + 3, yy)
                        ptr1a = ptr1a + 12
                        ptr1 = ptr1 + 1
                    Else
                        g.DrawString(Microsoft.VisualBasic.Left(wk1, 1), fnt, Brushes.Black, xx + ptr1a, yy)
                        ' Characters that pass the test against "(" and ":" advance 14 px. All
                        ' others advance 28 px, and both count one unit.
                        If Microsoft.VisualBasic.Left(wk1, 1) >= "(" And Microsoft.VisualBasic.Left(wk1, n) < ":" Then
                            ptr1a = ptr1a + 14
                            ptr1 = ptr1 + 1
                        Else
                            ptr1a = ptr1a + 28
                            ptr1 = ptr1 + 1
                        End If
                    End If
                    wk1 = wk1.Remove(0, 1)
                Next
                g.DrawLine(pen1b, xx + ptr6, yy + 1, xx + ptr1a, yy + 1)
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "@" Then
                ' An @ run is drawn in fnt as one string, advancing 16 px per character.
                st = st.Remove(0, 1) + "   "
                ptr2 = st.IndexOf("@")
                wk1 = Microsoft.VisualBasic.Left(st, ptr2)
                wk4 = ""
                For lf1 = 1 To wk1.Length + 2
                    wk4 = wk4 + " "
                Next
                st = st.Remove(0, ptr2) + wk4
                g.DrawString(wk1, fnt, Brushes.Black, xx + ptr1a + 3, yy)
                ptr1a = ptr1a + (wk1.Length * 16)
                ptr1 = ptr1 + wk1.Length
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "¢" Then
                st = st.Remove(0, 1) + "   "
                ptr2 = st.IndexOf("¢")
                wk1 = Microsoft.VisualBasic.Left(st, ptr2)
                wk4 = ""
                For lf1 = 1 To wk1.Length + 2
                    wk4 = wk4 + " "
                Next
                st = st.Remove(0, ptr2) + wk4
                g.DrawString(wk1, fnt, Brushes.Black, xx + ptr1a + 3, yy)
                ' A ¢ run gets an arc above it. Start 185° with sweep 170° traces the upper half
                ' of the ellipse, 24 px wide for two characters and 36 px otherwise.
                If wk1.Length = 2 Then
                    g.DrawArc(pen1b, xx + ptr1a + 8, yy - 2, 24, 10, 185, 170)
                Else
                    g.DrawArc(pen1b, xx + ptr1a + 8, yy - 2, 36, 10, 185, 170)
                End If
                ptr1a = ptr1a + (wk1.Length * 16)
                ptr1 = ptr1 + wk1.Length
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Æ" Then
                ' Æ stacks + 10 px above -, with a 17 px advance.
                g.DrawString("+", fnt, Brushes.Black, xx + ptr1a + 3, yy - 2)
                g.DrawString("-", fnt, Brushes.Black, xx + ptr1a + 3, yy + 8)
                ptr1a = ptr1a + 17
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "^" Then
                g.DrawString("2", fntt, Brushes.Black, xx + ptr1a + 3, yy)
                ptr1a = ptr1a + 12
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ò" Then
                g.DrawString("2", fntt, Brushes.Black, xx + ptr1a + 3, yy - 12)
                ptr1a = ptr1a + 12
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "Ó" Then
                g.DrawString("3", fntt, Brushes.Black, xx + ptr1a + 3, yy - 12)
                ptr1a = ptr1a + 12
                ptr1 = ptr1 + 1
            ElseIf Microsoft.VisualBasic.Left(st, 1) = "#" Then
                ' The fraction syntax is "#num/den#": wk1 is read up to the "/" and wk2 up to the
                ' next "#". The blank padding here is a fixed run, not sized to the fraction's
                ' length.
                st = st.Remove(0, 1) + "  "
                ptr2 = st.IndexOf("/")
                wk1 = Microsoft.VisualBasic.Left(st, ptr2)
                st = st.Remove(0, ptr2 + 1) + "                   　  "
                ptr2 = st.IndexOf("#")
                wk2 = Microsoft.VisualBasic.Left(st, ptr2)
                st = st.Remove(0, ptr2) + "                    　 "
                ' A 2 px gap goes before every fraction form.
                ptr1a = ptr1a + 2
                ' A numerator "0" draws only 0. A denominator "1" draws the numerator inline as
                ' plain text. Neither case draws a bar.
                If wk1 = "0" Then
                    g.DrawString("0", fnt, Brushes.Black, xx + ptr1a, yy)
                    ptr1a = ptr1a + 15
                    ptr1 = ptr1 + 1
                ElseIf wk2 = "1" Then
                    g.DrawString(wk1, fnt, Brushes.Black, xx + ptr1a, yy)
                    ptr1a = ptr1a + (wk1.Length * 15)
                    ptr1 = ptr1 + wk1.ToString.Length
                ElseIf wk1.ToString.Length < wk2.ToString.Length Then
                    lf1 = (wk2.ToString.Length - wk1.ToString.Length) * 7
                    set1 = xx + ptr1a + 5
                    ptr2 = 0
                    ptr3 = 0
                    ptr4 = 0
                    ptr5 = 0
                    ptr6 = 0
                    ' set1 is the absolute x of the next numerator glyph. After a √, ptr2 = 6
                    ' marks the root and ptr8 records where its bar begins.
                    For i = 0 To wk1.Length - 1
                        If wk1.Substring(i, 1) = "√" Then
                            g.DrawString("√", fnt, Brushes.Black, set1 + lf1, yy - 12)
                            ptr3 = set1 + 15 + 5
                            set1 = set1 + 15 + 2
                            ptr2 = 6
                            ptr5 = 2
                            ptr8 = set1
                            ' ptr9 is the number of characters from the √ to the end of the
                            ' numerator. The overbar below spans 15 px for each of them, less 7,
                            ' or stops at a + or - after the root (ptr6).
                            ptr9 = wk1.Length - wk1.IndexOf("√")
                        ElseIf wk1.Substring(i, 1) = "Æ" Then
                            g.DrawString("+", fnt, Brushes.Black, set1 + lf1, yy - 14)
                            g.DrawString("-", fnt, Brushes.Black, set1 + lf1, yy - 4)
                            set1 = set1 + 14
                        ElseIf wk1.Substring(i, 1) = "^" Then
                            g.DrawString("2", fntt, Brushes.Black, set1 + lf1 + 4, yy - 12)
                            set1 = set1 + 10
                        ElseIf wk1.Substring(i, 1) >= "a" And wk1.Substring(i, 1) <= "z" Then
                            g.DrawString(wk1.Substring(i, 1), fntcc, Brushes.Black, set1 + lf1, yy - 12 - 5 + 2)
                            set1 = set1 + 14
                        Else
                            g.DrawString(wk1.Substring(i, 1), fnt, Brushes.Black, set1 + lf1, yy - 12)
                            set1 = set1 + 14
                        End If
                        If ptr2 = 6 Then
                            ' After a root, a + or - ends the bar. ptr6 is the sign's left x plus
                            ' 5, because set1 has already advanced 14 past it.
                            If wk1.Substring(i, 1) = "+" Or wk1.Substring(i, 1) = "-" Then ptr6 = set1 + 5 - 14
                        End If
                    Next
                    If wk1.IndexOf("√") >= 0 Then
                        g.DrawLine(pen1b, ptr8 + lf1, yy - 11, If(ptr6 > 0, ptr6, ptr8 + (15 * ptr9) - 7) + lf1, yy - 11)
                    End If
                    ' Denominator glyphs sit on a fixed 15 px grid from xx + ptr1a + 5, 23 px
                    ' below the numerator's row. No centring shift is added in this branch.
                    For i = 0 To wk2.Length - 1
                        If wk2.Substring(i, 1) >= "a" And wk2.Substring(i, 1) <= "z" Then
                            g.DrawString(wk2.Substring(i, 1), fntcc, Brushes.Black, xx + ptr1a + 5 + (15 * i), 23 + yy - 12 - 5 + 2)
                        ElseIf wk2.Substring(i, 1) = "^" Then
                            g.DrawString("2", fntt, Brushes.Black, xx + ptr1a + 5 + (15 * i), 23 + yy - 12 + 2)
                        ElseIf wk2.Substring(i, 1) = "ß" Then
                            g.DrawString("√", fnt, Brushes.Black, xx + ptr1a + 5 + (15 * i), 23 + yy - 8)
                            ' ver stays set after a root in the denominator, so later denominator
                            ' digits, even in later fractions, are drawn 4 px lower. Only "Ý"
                            ' clears it.
                            ver = True
                            ' ß draws a root with a 10 px bar, and á one with a 25 px bar. Both
                            ' bars start one grid step after the √.
                            g.DrawLine(pen1b, xx + ptr1a + 15 + 15 * (i + 1), 25 + yy - 9, xx + ptr1a + 15 + 15 * (i + 1) + 10, 25 + yy - 9)
                        ElseIf wk2.Substring(i, 1) = "á" Then
                            g.DrawString("√", fnt, Brushes.Black, xx + ptr1a + 5 + (15 * i), 23 + yy - 8)
                            ver = True
                            g.DrawLine(pen1b, xx + ptr1a + 15 + 15 * (i + 1), 25 + yy - 9, xx + ptr1a + 15 + 15 * (i + 1) + 25, 25 + yy - 9)
                        Else
                            If ver = False Then
                                g.DrawString(wk2.Substring(i, 1), fnt, Brushes.Black, xx + ptr1a + 5 + (15 * i), 23 + yy - 12)
                                g.DrawString(wk2.Substring(i, 1), fnt, Brushes.Black, xx + ptr1a + 5 + (15 * i), 23 + yy - 12)
                            Else
                                g.DrawString(wk2.Substring(i, 1), fnt, Brushes.Black, xx + ptr1a + 5 + (15 * i), 23 + yy - 8)
                            End If
                        End If
                    Next
                    ' Example with "345": ptr4 = 44, so the bar runs from xx + ptr1a + 5 to + 57,
                    ' ptr1a advances 56 and ptr1 rises by 4.
                    ptr4 = (wk2.ToString.Length * 13) + 5
                    g.DrawLine(pen1b, xx + ptr1a + 5, 25 + yy - 12, xx + ptr1a + ptr4 + 13, 25 + yy - 12)
                    ptr1a = ptr1a + ptr4 + 7 + 5
                    ptr1 = ptr1 + wk2.ToString.Length + 1
                Else
                    ' The numerator is at least as long, so the denominator is shifted right by
                    ' lf1, plus ptr5 = 2 when the numerator holds a root. Equal lengths give lf1 =
                    ' 0.
                    lf1 = (wk1.ToString.Length - wk2.ToString.Length) * 7
                    set1 = xx + ptr1a + 5
                    ptr2 = 0
                    ptr3 = 0
                    ptr4 = 0
                    ptr5 = 0
                    ptr6 = 0
                    For i = 0 To wk1.Length - 1
                        If wk1.Substring(i, 1) = "√" Then
                            g.DrawString("√", fnt, Brushes.Black, set1, yy - 12)
                            ptr3 = set1 + 15 + 5 '短い
                            set1 = set1 + 15 + 2
                            ptr2 = 6
                            ptr5 = 2
                        ElseIf wk1.Substring(i, 1) = "Æ" Then
                            g.DrawString("+", fnt, Brushes.Black, set1, yy - 14)
                            g.DrawString("-", fnt, Brushes.Black, set1, yy - 4)
                            set1 = set1 + 14
                        ElseIf wk1.Substring(i, 1) = "^" Then
                            g.DrawString("2", fntt, Brushes.Black, set1 + 4, yy - 12)
                            set1 = set1 + 10
                        ElseIf wk1.Substring(i, 1) >= "a" And wk1.Substring(i, 1) <= "z" Then
                            g.DrawString(wk1.Substring(i, 1), fntcc, Brushes.Black, set1, yy - 12 - 5)
                            set1 = set1 + 14
                        Else
                            g.DrawString(wk1.Substring(i, 1), fnt, Brushes.Black, set1, yy - 12)
                            set1 = set1 + 14
                        End If
                        If ptr2 = 6 Then
                            If wk1.Substring(i, 1) = "+" Or wk1.Substring(i, 1) = "-" Then ptr6 = set1 + 5 - 14
                        End If
                    Next
                    ' The root's bar runs from ptr3, 20 px right of the √'s left edge, to 5 px
                    ' past the numerator's end. If a + or - after the root set ptr6 first, the bar
                    ' stops there.
                    If ptr2 = 6 Then
                        ptr4 = set1 + 5
                        If ptr4 > ptr6 And ptr6 > 0 Then
                            g.DrawLine(pen1b, ptr3, yy - 11, ptr6, yy - 11)
                        Else
                            g.DrawLine(pen1b, ptr3, yy - 11, ptr4, yy - 11)
                        End If
                    End If
                    For i = 0 To wk2.Length - 1
                        If wk2.Substring(i, 1) >= "a" And wk2.Substring(i, 1) <= "z" Then
                            ' ptr5 shifts every denominator glyph 2 px right when the numerator
                            ' contains a root, keeping it under the wider numerator.
                            g.DrawString(wk2.Substring(i, 1), fntcc, Brushes.Black, xx + ptr1a + 5 + lf1 + ptr5 + (15 * i), 23 + yy - 12 - 5 + 2)
                        ElseIf wk2.Substring(i, 1) = "^" Then
                            g.DrawString("2", fntt, Brushes.Black, xx + ptr1a + 5 + lf1 + ptr5 + (15 * i), 23 + yy - 12 + 2)
                        ElseIf wk2.Substring(i, 1) = "ß" Then
                            g.DrawString("√", fnt, Brushes.Black, xx + ptr1a + 5 + lf1 + ptr5 + (15 * i), 23 + yy - 8)
                            ver = True
                            g.DrawLine(pen1b, xx + ptr1a + 15 + lf1 + ptr5 + 15 * (i + 1), 25 + yy - 9, xx + ptr1a + 15 + lf1 + ptr5 + 15 * (i + 1) + 10, 25 + yy - 9)
                        ElseIf wk2.Substring(i, 1) = "á" Then
                            g.DrawString("√", fnt, Brushes.Black, xx + ptr1a + 5 + lf1 + ptr5 + (15 * i), 23 + yy - 8)
                            ver = True
                            g.DrawLine(pen1b, xx + ptr1a + 15 + lf1 + ptr5 + 15 * (i + 1), 25 + yy - 9, xx + ptr1a + 15 + lf1 + ptr5 + 15 * (i + 1) + 25, 25 + yy - 9)
                        Else
                            If ver = False Then
                                g.DrawString(wk2.Substring(i, 1), fnt, Brushes.Black, xx + ptr1a + 5 + lf1 + ptr5 + (15 * i), 23 + yy - 12)
                            Else
                                g.DrawString(wk2.Substring(i, 1), fnt, Brushes.Black, xx + ptr1a + 5 + lf1 + ptr5 + (15 * i), 23 + yy - 8)
                            End If
                        End If
                    Next
                    ' Example "123" over "4": lf1 = 14, ptr4 = 47, and the bar and the advance
                    ' both reach 54 px. A root in the numerator adds ptr2 = 6 to each, giving 60.
                    ' ptr1 rises by 4.
                    ptr4 = (wk1.ToString.Length * 14) + 5
                    g.DrawLine(pen1b, xx + ptr1a + 5, 25 + yy - 12, xx + ptr1a + ptr4 + 7 + ptr2, 25 + yy - 12)
                    ptr1a = ptr1a + ptr4 + 7 + 5 + ptr2 - 5
                    ptr1 = ptr1 + wk1.ToString.Length + 1
                End If
            Else
                ' Any other character is drawn in fnt. When LenB of it equals its length, it
                ' advances 14 px and one unit. ° advances 12 px and two units, and everything else
                ' advances 28 px and two units.
                g.DrawString(Microsoft.VisualBasic.Left(st, 1), fnt, Brushes.Black, xx + ptr1a, yy)
                If Microsoft.VisualBasic.Left(st, 1).Length = LenB(Microsoft.VisualBasic.Left(st, 1)) Then
                    ptr1a = ptr1a + 14
                    ptr1 = ptr1 + 1
                ElseIf Microsoft.VisualBasic.Left(st, 1) = "°" Then
                    ptr1a = ptr1a + 12
                    ptr1 = ptr1 + 2
                Else
                    ptr1a = ptr1a + 28
                    ptr1 = ptr1 + 2
                End If
            End If
            ' The wrap test comes after drawing, so the last glyph may overrun. Example: with su =
            ' 20, the line breaks once ptr1 reaches 40 or ptr1a passes 540 px.
            If ptr1 >= su * 2 Or ptr1a > 27 * su Then
                If Mid(st, 2, 1) = "。" Or Mid(st, 2, 1) = "，" Or
                   Mid(st, 2, 1) = "," Or Mid(st, 2, 1) = "｡" Then
                    g.DrawString(Mid(st, 2, 1), fnt, Brushes.Black, xx + ptr1a, yy)
                    st = st + " "
                    st = st.Remove(0, 1)
                End If
                outadd = ptr1a
                ptr1 = 0
                ' The next line starts 40 px lower, at x = xx, with the unit count back at zero.
                yy += siz
                ptr1a = 0
            End If
            ' Drops the character this pass handled, or the closing delimiter a run branch left at
            ' the front.
            st = st.Remove(0, 1)
        Next
        ' Releases the scratch Graphics before its bitmap.
        g1.Dispose()
        bmp1.Dispose()
    End Sub

End Class
