Partial Public Class Form71
    '次の方程式を解きなさい。
    Public Sub Mon10()
        ' Builds ten problems of the form (a/f)x + (b/h)(cx + d) = e. Each pass of the outer loop
        ' draws again until the reduced denominator of the answer is 10 or less.
        syoki()
        miti(1) = 3
        miti(2) = 3
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"
        ' The short names are scratch values reused through the loop. h first reduces a/f and then
        ' holds the reduced denominator of b. i is a scratch value, then the common multiplier for
        ' the zero test, then the answer's numerator. j is a loop counter, then the answer's
        ' denominator. Check which meaning is live before changing any of them.
        Dim a As Integer, b As Integer, c As Integer, d As Integer, e As Integer, f As Integer, h As Integer, i As Integer, j As Integer, k As Integer, l As Integer
        Dim s1X, s2X, s3X, s4X, s5x, stmae, stux As String
        s1X = ""
        s3X = 22
        s2X = ""
        stmae = ""
        s4X = ""
        s5x = ""
        stux = ""
        Dim n As Integer
        Dim stx As String = ""
        ' Each pass n fills one problem into monst(n), its answer into mkota(n), and three working
        ' steps into stkota(n), stkota(n + 10) and stkota(n + 20).
        For n = 1 To 10
            ' rnd.Next(0, 11) returns 0 to 10, so 8 of 11 problems use x and one each use a, b and
            ' y.
            Dim x As Integer = rnd.Next(0, 11)
            If x >= 0 And x <= 7 Then
                stx = "x"
            ElseIf x = 8 Then
                stx = "a"
            ElseIf x = 9 Then
                stx = "b"
            ElseIf x = 10 Then
                stx = "y"
            End If

            Do
                Do
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = a * -1
                    End If
                    ' f is drawn from 1 to 9, never negative, so after reduction any minus sign of
                    ' the fraction stays on a.
                    f = rnd.Next(1, 10)

                    h = a
                    i = f
                    k = 1
                    ' a is 1 to 9 in size and f is 1 to 9, so testing divisors up to 15 finds the
                    ' largest common one and leaves a/f in lowest terms.
                    For j = 1 To 15
                        If (h Mod j = 0) And (i Mod j = 0) Then
                            k = j
                        End If
                    Next
                    ' k divides h and i exactly. The Double result of / therefore converts back to
                    ' Integer without rounding.
                    h = h / k
                    i = i / k

                    a = h
                    f = i
                    Do
                        ' b/h is drawn and reduced the same way as a/f. The loop repeats while the
                        ' reduced denominator is 1, so b/h always stays a true fraction.
                        b = rnd.Next(1, 10)
                        If rnd.Next(0, 2) < 1 Then
                            b = b * -1
                        End If
                        h = rnd.Next(1, 10)

                        i = b
                        j = h
                        k = 1
                        For l = 1 To 15
                            If (i Mod l = 0) And (j Mod l = 0) Then
                                k = l
                            End If
                        Next
                        i = i / k
                        j = j / k
                    Loop While j = 1
                    b = i
                    h = j

                    ' i here only serves the exit test below. It is replaced by the answer's
                    ' numerator before it is used again.
                    i = Smallbai(f, h)

                    c = rnd.Next(1, 10)
                Loop Until a * i / f + b * c * i / h <> 0 And f <> h
                d = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    d = d * -1
                End If
                e = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    e = e * -1
                End If

                ' From (a/f)x + (b/h)(cx + d) = e, x = (eh - bd)f / (ah + bcf). Both parts here
                ' carry an extra factor h, which the reduction below removes. Example a=1, f=2,
                ' b=1, h=3, c=1, d=1, e=1: i=12, j=15, which reduces to 4/5.
                i = (e * h - d * b) * f * h
                j = (a * h + b * c * f) * h
                ' The sign is moved to the numerator so j stays positive, and the j > 10 test and
                ' the "-" prefix below depend on i alone.
                If j < 0 Then
                    i = i * -1
                    j = j * -1
                End If
                k = 1
                For l = 1 To 2000
                    If i Mod l = 0 And j Mod l = 0 Then
                        k = l
                    End If
                Next
                i = i / k
                j = j / k
            Loop While j > 10

            If j = 1 Then
                ' A reduced denominator of 1 means a whole-number answer, written without the #
                ' fraction marks, for example x=-3.
                mkota(n) = stx + "=" + i.ToString
            Else
                If i > 0 Then

                    stux = ""

                Else
                    stux = "-"
                End If

                ' Fractions in these strings are written as #numerator/denominator#, with any
                ' minus sign placed before the first #.
                mkota(n) = stx + "=" + stux + "#" + Math.Abs(i).ToString + "/" + j.ToString + "#"
                If i = 0 Then
                    mkota(n) = stx + "=0"
                End If
            End If


            ' With f = 1, a/f is a whole number. A coefficient of 1 or -1 is written as just the
            ' letter or "-" plus the letter, so "1x" never appears.
            If f = 1 Then
                Select Case a
                    Case < -1
                        s1X = a.ToString + stx
                    Case -1
                        s1X = "-" + stx
                    Case 1
                        s1X = stx
                    Case Is > 1
                        s1X = a.ToString + stx
                End Select
            Else
                ' For example, a = -1, f = 2 and stx = "x" give -#1/2#x. The minus sign sits
                ' outside the # marks, the same as in the answers.
                If a < 0 Then
                    s1X = "-#" + Math.Abs(a).ToString + "/" + f.ToString + "#" + stx
                Else
                    s1X = "#" + Math.Abs(a).ToString + "/" + f.ToString + "#" + stx
                End If
            End If


            stmae = e.ToString
            Select Case c
                Case < -1
                    s2X = c.ToString + stx
                Case -1
                    s2X = "-" + stx
                Case 1
                    s2X = stx
                Case Is > 1
                    s2X = c.ToString + stx
            End Select
            ' The second term follows the first, so a positive coefficient needs an explicit "+"
            ' while a negative one brings its own "-" from ToString.
            If h = 1 Then
                If b < 0 Then
                    s3X = b.ToString
                Else
                    s3X = "+" + b.ToString
                End If
            Else
                If b > 0 Then
                    s3X = "+#" + b.ToString + "/" + h.ToString + "#"
                Else
                    s3X = "-#" + Math.Abs(b).ToString + "/" + h.ToString + "#"
                End If
            End If
            If d < 0 Then
                s5x = d.ToString
            Else
                s5x = "+" + d.ToString
            End If

            ' With a=1, f=2, b=1, h=3, c=1, d=1, e=1 the problem reads #1/2#x+#1/3#(x+1)=1.
            monst(n) = s1X + s3X + "(" + s2X + s5x + ")" + "=" + stmae

            ' The step strings come from multiplying both sides by l = Smallbai(f, h) and dividing
            ' by f and h.
            l = Smallbai(f, h)
            ' This is the x coefficient of the first term once both sides are multiplied by l. It
            ' leads the line, so a coefficient of 1 is left blank instead of written.
            Select Case a * l / f
                Case < -1
                    s1X = (a * l / f).ToString
                Case -1
                    s1X = "-"
                Case 1
                    s1X = ""
                Case Is > 1
                    s1X = (a * l / f).ToString
            End Select
            ' This term comes second, so a positive value gets a leading "+" and a value of 1
            ' becomes just "+".
            Select Case b * c * l / h
                Case < -1
                    s2X = (c * b * l / h).ToString
                Case -1
                    s2X = "-"
                Case 1
                    s2X = "+"
                Case Is > 1
                    s2X = "+" + (c * l * b / h).ToString
            End Select
            ' Expanding l times (b/h)(cx + d) gives the constant b*d*l/h, which is moved to the
            ' right side with its sign flipped.
            If b * d * l / h < 0 Then
                s5x = (d * l / h).ToString
                s3X = "+" + (Math.Abs((b * d * l / h))).ToString
            Else
                s5x = "+" + (b * d * l / h).ToString
                s3X = "-" + Math.Abs((b * d * l / h)).ToString
            End If

            ' The right side e is multiplied by the same l as the left side.
            stmae = l * e
            ' The first step line has the two x terms on the left, then l*e and the moved constant
            ' on the right.
            stkota(n) = s1X + stx + s2X + stx + "=" + stmae + s3X
            ' This sum is the combined x coefficient after the two x terms are added. The inner
            ' loop's exit test rejected a zero value for this same sum.
            Select Case a * l / f + b * c * l / h
                Case < -1
                    s1X = (a * l / f + b * c * l / h).ToString
                Case -1
                    s1X = "-"
                Case 1
                    s1X = ""
                Case Is > 1
                    s1X = (a * l / f + b * c * l / h).ToString
            End Select
            ' The right side is l*e with the expanded constant b*d*l/h taken away. This gives the
            ' single-term equation before dividing.
            stkota(n + 10) = s1X + stx + "=" + (e * l - b * d * l / h).ToString
            ' When the combined line already equals the answer string, the third step is left
            ' empty. Otherwise the reduced answer is stored as the final step.
            If stkota(n + 10) = mkota(n) Then
                stkota(n + 20) = ""
            Else
                stkota(n + 20) = mkota(n)
            End If
        Next

        Gyou2(0, 0, monst(0), 15)
        ' Each problem is placed 55 further down than the one before, from 55 for (1) to 550 for
        ' (10). With RadioButton5 checked, its answer goes beside it at 470.
        For j = 1 To 10
            If Me.RadioButton5.Checked Then
                ' In this layout each problem is numbered "(n) " before its equation text.
                Gyou2(0, 55 * (j - 1) + 55, "(" + j.ToString + ") " + monst(j), 25)   '小テスト文字出力

                Gyou2(470, 55 * (j - 1) + 55, mkota(j), 25)    '小テスト解答出力
            Else
                Gyou2(0, 55 * (j - 1) + 55, "(" + j.ToString + ") " + monst(j), 25)
            End If

        Next
        PictureBox1.Image = img              '描き込み先をpictureboxに


    End Sub



    '次の方程式を解きなさい。
    Public Sub Mon11()
        ' Builds ten problems of the form (ax + c)/e ± (bx + d)/f = j, with both denominators
        ' above 1 and different.
        syoki()
        ' Mon11 follows the same sequence as Mon10: draw, reduce, solve, build strings, then draw
        ' ten rows.
        miti(1) = 3
        miti(2) = 2
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"
        Dim a As Integer, b As Integer, c As Integer, d As Integer, e As Integer, f As Integer, h As Integer, i As Integer, j As Integer, k As Integer, l As Integer
        Dim s1X, s2X, s3X, s4X, s5x, stmae, stux, stmigi As String
        s1X = ""
        stmae = 22
        s2X = ""
        s3X = ""
        s4X = ""
        s5x = ""
        stux = ""
        stmigi = ""
        Dim n As Integer
        Dim stx As String = ""
        For n = 1 To 10
            Dim x As Integer = rnd.Next(0, 11)
            If x >= 0 And x <= 7 Then
                stx = "x"
            ElseIf x = 8 Then
                stx = "a"
            ElseIf x = 9 Then
                stx = "b"
            ElseIf x = 10 Then
                stx = "y"
            End If

            Do
                Do
                    Do
                        ' a/e is drawn and reduced as in Mon10. Here the loop repeats while the
                        ' reduced denominator is 1, so e ends up at least 2.
                        a = rnd.Next(1, 10)
                        If rnd.Next(0, 2) < 1 Then
                            a = a * -1
                        End If
                        e = rnd.Next(1, 10)

                        h = a
                        i = e
                        k = 1
                        For j = 1 To 15
                            If (h Mod j = 0) And (i Mod j = 0) Then
                                k = j
                            End If
                        Next
                        h = h / k
                        i = i / k
                    Loop While i = 1
                    a = h
                    e = i
                    Do
                        b = rnd.Next(1, 10)
                        If rnd.Next(0, 2) < 1 Then
                            b = b * -1
                        End If
                        ' f is drawn positive like e, so the reduced fraction b/f keeps its sign
                        ' on b.
                        f = rnd.Next(1, 10)

                        h = b
                        i = f
                        k = 1
                        For j = 1 To 15
                            If (h Mod j = 0) And (i Mod j = 0) Then
                                k = j
                            End If
                        Next
                        h = h / k
                        i = i / k
                    Loop While i = 1
                    b = h
                    f = i
                Loop Until a <> b And e <> f
                c = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    c = c * -1
                End If
                d = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    d = d * -1
                End If
                ' j becomes the right-hand constant only after the reduction loops have finished
                ' using it as a counter. Drawing it earlier would let those loops overwrite it.
                j = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    j = j * -1
                End If
                ' Multiplying through by e*f gives x = (jef - cf - de) / (af + be). Example a=1,
                ' e=2, b=2, f=3, c=1, d=1, j=1: h=1, i=7, so x=1/7.
                h = j * e * f - c * f - d * e
                i = a * f + b * e

                ' As in Mon10, the sign goes to the numerator h, so the i > 10 test and the "-"
                ' prefix depend on h alone.
                If i < 0 Then
                    h = h * -1
                    i = i * -1
                End If
                k = 1
                ' |i| is at most 9*9 + 9*9 = 162, so divisors up to 200 cover it and h/i ends
                ' fully reduced.
                For l = 1 To 200
                    If h Mod l = 0 And i Mod l = 0 Then
                        k = l
                    End If
                Next
                h = h / k
                i = i / k
            Loop While i > 10

            If i = 1 Then
                ' In the whole-number case the answer is written plainly, for example x=2.
                mkota(n) = stx + "=" + h.ToString
            Else
                If h > 0 Then
                    stux = ""
                Else
                    stux = "-"
                End If
                mkota(n) = stx + "=" + stux + "#" + Math.Abs(h).ToString + "/" + i.ToString + "#"
                If h = 0 Then
                    mkota(n) = stx + "=0"
                End If
            End If

            ' A negative b is flipped together with d and shown as a subtraction, so the second
            ' numerator starts with a positive term.
            stux = "+"
            If b < 0 Then
                b = b * -1
                d = d * -1
                stux = "-"
            End If

            ' s2X holds the x term of the first numerator. The same rule applies as before: 1 and
            ' -1 are shown as the letter alone or with "-".
            Select Case a
                Case < -1
                    s2X = a.ToString + stx
                Case -1
                    s2X = "-" + stx
                Case 1
                    s2X = stx
                Case Is > 1
                    s2X = a.ToString + stx
            End Select
            If c < 0 Then
                s1X = c.ToString
            Else
                s1X = "+" + c.ToString
            End If

            If e = 1 Then
                s3X = s2X + s1X
            Else
                ' The whole first numerator goes between the # marks. With a=1, c=1, e=2 this
                ' gives #x+1/2#.
                s3X = "#" + s2X + s1X + "/" + e.ToString + "#"
            End If
            If d < 0 Then
                s5x = d.ToString
            Else
                s5x = "+" + d.ToString
            End If
            Select Case b
                Case < -1
                    s4X = b.ToString + stx
                Case -1
                    s4X = "-" + stx
                Case 1
                    s4X = stx
                Case Is > 1
                    s4X = b.ToString + stx
            End Select
            If f = 1 Then
                stmae = s4X + s5x
            Else
                stmae = "#" + s4X + s5x + "/" + f.ToString + "#"
            End If
            stmigi = j.ToString
            ' With the example values a=1, e=2, b=2, f=3, c=1, d=1, j=1, the problem reads
            ' #x+1/2#+#2x+1/3#=1.
            monst(n) = s3X + stux + stmae + "=" + stmigi

            ' Both fractions are cleared by multiplying through by l and dividing each term by its
            ' own denominator.
            l = Smallbai(e, f)
            Select Case a * l / e
                Case < -1
                    s3X = (a * l / e).ToString
                Case -1
                    s3X = "-"
                Case 1
                    s3X = "+"
                Case Is > 1
                    s3X = (a * l / e).ToString
            End Select
            ' The constant of the first numerator moves to the right side, so its printed sign is
            ' the reverse of c*l/e.
            If c * l / e < 0 Then
                s1X = "+" + (Math.Abs(c * l / e)).ToString
            Else
                s1X = "-" + (Math.Abs(c * l / e)).ToString
            End If
            ' b and d were negated above when stux is "-", so multiplying by -1 here restores
            ' their original signs for the step lines.
            If stux = "-" Then
                Select Case -1 * b * l / f
                    Case < -1
                        stmae = (-1 * b * l / f).ToString
                    Case -1
                        stmae = "-"
                    Case 1
                        stmae = "+"
                    Case Is > 1
                        stmae = "+" + (-1 * b * l / f).ToString
                End Select
                ' The constant d moves to the right side in the same way, so the printed sign is
                ' again reversed.
                If -1 * d * l / f < 0 Then
                    s5x = "+" + (Math.Abs(-1 * d * l / f)).ToString
                Else
                    s5x = "-" + (Math.Abs(-1 * d * l / f)).ToString
                End If
            Else
                Select Case b * l / f
                    Case < -1
                        stmae = (b * l / f).ToString
                    Case -1
                        stmae = "-"
                    Case 1
                        stmae = "+"
                    Case Is > 1
                        stmae = "+" + (b * l / f).ToString
                End Select
                If d * l / f < 0 Then
                    s5x = "+" + (Math.Abs(d * l / f)).ToString
                Else
                    s5x = "-" + (Math.Abs(d * l / f)).ToString
                End If
            End If

            ' The right side j is scaled by the same l. The step line then lists l*j followed by
            ' both moved constants.
            stmigi = l * j
            ' For example, with the values in the example above, l would multiply each side so
            ' that x terms and constants appear on separate sides of the equals sign.
            stkota(n) = s3X + stx + stmae + stx + "=" + stmigi + s1X + s5x
            If stux = "-" Then
                ' Because the second fraction is subtracted, its x coefficient is taken away from
                ' the first one. This gives the single coefficient on the left.
                Select Case a * l / e - b * l / f
                    Case < -1
                        s3X = (a * l / e - b * l / f).ToString
                    Case -1
                        s3X = "-"
                    Case 1
                        s3X = ""
                    Case Is > 1
                        s3X = (a * l / e - b * l / f).ToString
                End Select
                ' Subtracting the second fraction turns its constant -d*l/f into +d*l/f when it
                ' moves to the right. For example, (ax+c)/e - (bx+d)/f = j expands to (a*l/e -
                ' b*l/f)x = l*j - c*l/e + d*l/f.
                stmigi = (l * j - c * l / e + d * l / f).ToString
            Else
                Select Case a * l / e + b * l / f
                    Case < -1
                        s3X = (a * l / e + b * l / f).ToString
                    Case -1
                        s3X = "-"
                    Case 1
                        s3X = ""
                    Case Is > 1
                        s3X = (a * l / e + b * l / f).ToString
                End Select
                ' When both fractions are added, both constants are subtracted from l*j as they
                ' move across.
                stmigi = (l * j - c * l / e - d * l / f).ToString
            End If
            stkota(n + 10) = s3X + stx + "=" + stmigi

            ' As in Mon10, a third step is stored only when the combined line differs from the
            ' reduced answer.
            If stkota(n + 10) = mkota(n) Then
                stkota(n + 20) = ""
            Else
                stkota(n + 20) = mkota(n)
            End If
        Next

        Gyou2(0, 0, monst(0), 15)
        ' The layout matches Mon10: rows 55 apart starting at 55, with the answers at 470 when
        ' RadioButton5 is checked.
        For j = 1 To 10
            If Me.RadioButton5.Checked Then
                Gyou2(0, 55 * (j - 1) + 55, "(" + j.ToString + ") " + monst(j), 25)   '小テスト文字出力

                Gyou2(470, 55 * (j - 1) + 55, mkota(j), 25)    '小テスト解答出力
            Else
                Gyou2(0, 55 * (j - 1) + 55, "(" + j.ToString + ") " + monst(j), 25)
            End If
        Next
        PictureBox1.Image = img              '描き込み先をpictureboxに

    End Sub


End Class
