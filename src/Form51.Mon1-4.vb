' Builds worksheets of ten random exercises on linear expressions and draws them onto a shared
' image shown in PictureBox1: dividing a binomial by a number, multiplying a fraction by a number,
' and combining like terms. Each of Mon1, Mon2, Mon3 and mon4 first calls syoki and sets miti(1)
' to 1. It then blanks a 600 by 610 area through g, puts the instruction in monst(0) and fills
' monst, mkota and stkota at indices 1 to 10. In stkota, slot n holds a working step for problem
' n, n+10 the answer and n+20 an empty string, except where Mon2 moves the answer into slot n and
' clears the other two. Fractions are written inside all these strings as
' "#numerator/denominator#".
Partial Public Class Form51
    ''' <summary>
    ''' Hides Button12 and shows it again only when RadioButton6 is checked, so each generator
    ''' leaves the button matching that option before drawing.
    ''' </summary>
    Sub syoki()
        Button12.Hide()
        If RadioButton6.Checked Then
            Button12.Show()
        End If
    End Sub

    Sub Mon1()
        syoki()
        miti(1) = 1

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)       '余分な四角形を消す
        monst(0) = "次の計算をしなさい。" : Dim a, b, c, d, e, f, h, i As Integer
        Dim s1, s2, s3 As String : s1 = "" : s2 = "" : s3 = "" : Dim s4, s5 As String : s4 = "" : s5 = ""
        ' The variable is picked once, before the loop, so all ten problems in Mon1 share it;
        ' values 0 to 5 give "x", making it six times as likely as each other choice.
        Dim r As Integer = (rnd.Next(0, 10)) : Dim kk As String = ""
        If r >= 0 And r <= 5 Then : kk = "x"
        ElseIf r = 6 Then : kk = "a"
        ElseIf r = 7 Then : kk = "b"
        ElseIf r = 8 Then : kk = "xy"
        ElseIf r = 9 Then : kk = "x^" : End If
        For n As Integer = 1 To 10
            ' Case 0 builds a dividend whose coefficients are both multiples of the divisor, so
            ' the quotient has whole-number coefficients; Case 1 leaves them free and reduces the
            ' resulting fractions.
            Select Case rnd.Next(0, 2)
                Case 0
                    ' c is the divisor and d, e are the answer's coefficients; building a = c*d
                    ' and b = c*e makes the division exact. Example: c=-3, d=2, e=-4 gives a=-6,
                    ' b=12, problem "(-6x+12)÷(-3)" and answer "2x-4".
                    c = rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : c = -1 * c : End If
                    d = rnd.Next(2, 10) : If rnd.Next(0, 2) < 1 Then : d = -1 * d : End If
                    ' Coefficients of 1 and -1 print as "x" and "-x" rather than "1x" and "-1x".
                    Select Case d
                        Case Is < -1 : s3 = d.ToString + kk
                        Case -1 : s3 = "-" + kk
                        Case 1 : s3 = kk
                        Case Is > 0 : s3 = d.ToString + kk
                    End Select
                    a = c * d
                    Select Case a
                        Case Is < -1 : s2 = a.ToString + kk
                        Case -1 : s2 = "-" + kk
                        Case 1 : s2 = kk
                        Case Is > 1 : s2 = a.ToString + kk
                    End Select

                    e = rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : e = -1 * e : End If
                    b = c * e
                    ' The constant always carries its sign so it can be joined directly after the
                    ' variable term.
                    If b < 0 Then
                        s1 = b.ToString
                    Else
                        s1 = "+" + b.ToString
                    End If
                    ' A negative divisor is put in parentheses so the text reads "÷(-3)" rather
                    ' than "÷-3".
                    If c < 0 Then
                        s4 = "(" + c.ToString + ")"
                    Else
                        s4 = c.ToString
                    End If
                    If e < 0 Then
                        s5 = e.ToString
                    Else
                        s5 = "+" + e.ToString
                    End If

                    monst(n) = "(" + s2 + s1 + ")" + "÷" + s4
                    mkota(n) = s3 + s5
                    ' The working step splits the division over both terms, e.g.
                    ' "-6x÷(-3)+12÷(-3)".
                    stkota(n) = s2 + "÷" + s4 + s1 + "÷" + s4
                    stkota(n + 10) = mkota(n)
                    stkota(n + 20) = ""

                Case 1
                    ' Here a and b range over ±1..10 and the divisor d over ±2..10, so the
                    ' quotient is usually fractional.
                    a = rnd.Next(1, 11) : If rnd.Next(0, 2) < 1 Then : a = -1 * a : End If
                    Select Case a
                        Case Is < -1 : s2 = a.ToString + kk
                        Case -1 : s2 = "-" + kk
                        Case 1 : s2 = kk
                        Case Is > 1 : s2 = a.ToString + kk
                    End Select

                    b = rnd.Next(1, 11) : If rnd.Next(0, 2) < 1 Then : b = -1 * b : End If
                    If b < 0 Then
                        s1 = b.ToString
                    Else
                        s1 = "+" + b.ToString
                    End If

                    d = rnd.Next(2, 11) : If rnd.Next(0, 2) < 1 Then : d = -1 * d : End If
                    If d = 1 Then : d = -10 : End If
                    If d < 0 Then
                        s3 = "(" + d.ToString + ")"
                    Else
                        s3 = d.ToString
                    End If
                    monst(n) = "(" + s2 + s1 + ")" + "÷" + s3

                    ' Reduces a/d: signs move so the denominator h is positive, then i ends as the
                    ' largest j up to 20 dividing both, their greatest common divisor since both
                    ' magnitudes are at most 10. Example: a=-4, d=6 gives i=2, f=-2, h=3 and
                    ' "-#2/3#x".
                    f = a : h = d
                    If h < 0 Then : f = -1 * f : h = -1 * h : End If

                    i = 1
                    For j As Integer = 1 To 20

                        If f Mod j = 0 And h Mod j = 0 Then : i = j : End If
                    Next
                    ' f and h are exact multiples of i, so storing the quotients back into Integer
                    ' variables loses nothing.
                    f = f / i : h = h / i
                    ' A denominator of 1 prints as a plain coefficient; otherwise the sign is
                    ' written outside the fraction markers.
                    If h = 1 Then
                        Select Case f
                            Case Is < -1 : mkota(n) = f.ToString + kk
                            Case -1 : mkota(n) = "-" + kk
                            Case 1 : mkota(n) = kk
                            Case Is > 1 : mkota(n) = f.ToString + kk
                        End Select
                    Else
                        If f < 0 Then
                            mkota(n) = "-" + "#" + Math.Abs(f).ToString + "/" + h.ToString + "#" + kk
                        Else
                            mkota(n) = "#" + Math.Abs(f).ToString + "/" + h.ToString + "#" + kk
                        End If

                    End If

                    ' The same reduction for the constant b/d, appended to mkota(n) with an
                    ' explicit sign. Example: b=3, d=6 appends "+#1/2#".
                    f = b : h = d
                    If h < 0 Then : f = -1 * f : h = -1 * h : End If

                    i = 1
                    For j As Integer = 1 To 20

                        If f Mod j = 0 And h Mod j = 0 Then : i = j : End If
                    Next
                    f = f / i : h = h / i
                    If h = 1 Then
                        If f < 0 Then
                            mkota(n) += f.ToString
                        Else
                            mkota(n) += "+" + f.ToString
                        End If
                    Else
                        If f < 0 Then
                            mkota(n) += "-" + "#" + Math.Abs(f).ToString + "/" + h.ToString + "#"
                        Else
                            mkota(n) += "+" + "#" + Math.Abs(f).ToString + "/" + h.ToString + "#"
                        End If

                    End If

                    ' The working step divides each term by the divisor as shown in the problem,
                    ' keeping its parentheses.
                    stkota(n) = s2 + "÷" + s3 + s1 + "÷" + s3
                    stkota(n + 10) = mkota(n)
                    stkota(n + 20) = ""

            End Select

        Next
        ' Draws the instruction at the top, then problem n at y = 55*n in size 15, adding "=" and
        ' the answer when RadioButton5 is checked; assigning img shows the result.
        Gyou2(0, 0, monst(0), 15)
        For n As Integer = 1 To 10

            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (n - 1) + 55, "(" + n.ToString + ") " + monst(n) + "=" + mkota(n), 15)
            Else
                Gyou2(0, 55 * (n - 1) + 55, "(" + n.ToString + ") " + monst(n), 15)
            End If
        Next
        PictureBox1.Image = img
    End Sub
    Sub Mon2()
        syoki()
        miti(1) = 1

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)       '余分な四角形を消す
        monst(0) = "次の計算をしなさい。" : Dim a, b, c, d As Integer
        Dim s1, s2, s3, s4 As String : s1 = "" : s2 = "" : s3 = "" : s4 = "" : Dim s5, s6 As String : s6 = "" : s5 = ""
        Dim z As Integer
        For i As Integer = 1 To 10
            ' Unlike Mon1, the variable is redrawn for every problem.
            Dim r As Integer = (rnd.Next(0, 10)) : Dim kk As String = ""
            If r >= 0 And r <= 5 Then : kk = "x"
            ElseIf r = 6 Then : kk = "a"
            ElseIf r = 7 Then : kk = "b"
            ElseIf r = 8 Then : kk = "xy"
            ElseIf r = 9 Then : kk = "x^"
            End If
            ' z decides which terms are divisible by c. Values 0–2 make only the variable's
            ' coefficient a multiple of c, 3–5 only the constant, and 6–9 both.
            z = rnd.Next(0, 10)
            If 0 <= z And z <= 2 Then
                ' c is the divisor in ±1..9, with 1 replaced by -10. s3 is the parenthesized form
                ' used after "÷", and s5 the plain form used in the fraction step.
                c = rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : c = -1 * c : End If
                If c = 1 Then : c = -10
                End If
                If c < 0 Then
                    s3 = "(" + c.ToString + ")" : s5 = c.ToString
                Else
                    s3 = c.ToString : s5 = s3
                End If

                ' In this branch a is a multiple of c, while b is not forced to be.
                a = c * rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : a = -1 * a : End If
                Select Case a
                    Case Is < -1 : s2 = a.ToString + kk
                    Case -1 : s2 = "-" + kk
                    Case 1 : s2 = kk
                    Case Is > 1 : s2 = a.ToString + kk
                End Select

                b = rnd.Next(1, 11) : If rnd.Next(0, 2) < 1 Then : b = -1 * b : End If
                If b < 0 Then
                    s1 = b.ToString
                Else
                    s1 = "+" + b.ToString
                End If
                ' The problem text is built before sign normalization, so it shows the divisor as
                ' drawn.
                monst(i) = "(" + s2 + s1 + ")" + "÷" + s3
                ' Moving a negative sign onto the numerator keeps the answer's denominator
                ' positive.
                If c < 0 Then
                    a = -1 * a : b = -1 * b : c = -1 * c
                End If
                ' d ends as the largest common divisor of a, b and c up to 100, which covers |a|
                ' up to 90. Example: a=12, b=6, c=4 gives d=2 and the answer "#6x+3/2#".
                d = 1
                For j As Integer = 1 To 100

                    If a Mod j = 0 And b Mod j = 0 And c Mod j = 0 Then : d = j : End If
                Next
                a = a / d : b = b / d : c = c / d

                ' When c reduces to 1 the answer is a plain expression. Example: c=3, a=-6, b=12
                ' gives "-2x+4".
                If c = 1 Then : Select Case a
                        Case Is < -1 : mkota(i) = a.ToString + kk
                        Case -1 : mkota(i) = "-" + kk
                        Case 1 : mkota(i) = kk
                        Case Is > 1 : mkota(i) = a.ToString + kk
                    End Select

                    If b <= 0 Then
                        mkota(i) += b.ToString
                    Else
                        mkota(i) += "+" + b.ToString
                    End If
                Else
                    ' Otherwise the whole numerator, with the constant signed in s4, is written
                    ' over c as one fraction.
                    If b <= 0 Then
                        s4 = b.ToString
                    Else
                        s4 = "+" + b.ToString
                    End If
                    Select Case a
                        Case Is < -1 : mkota(i) = "#" + a.ToString + kk + s4 + "/" + c.ToString + "#"
                        Case -1 : mkota(i) = "#" + "-" + kk + s4 + "/" + c.ToString + "#"
                        Case 1 : mkota(i) = "#" + kk + s4 + "/" + c.ToString + "#"
                        Case Is > 1 : mkota(i) = "#" + a.ToString + kk + s4 + "/" + c.ToString + "#"
                    End Select
                End If
                ' The working step rewrites the division as a single fraction over the divisor as
                ' drawn.
                stkota(i) = "#" + s2 + s1 + "/" + s5 + "#"
                stkota(i + 10) = mkota(i)
                stkota(i + 20) = ""
                ' c is positive after normalization, so this catches a quotient that reduced to
                ' denominator 1. The answer then becomes the step, and slots i+10 and i+20 are
                ' cleared.
                If c = 1 Or c = -1 Then
                    stkota(i) = mkota(i)
                    stkota(i + 10) = ""
                    stkota(i + 20) = ""
                End If

            ElseIf 3 <= z And z <= 5 Then
                ' Mirrors the first branch, but here the constant b is the multiple of c and a is
                ' not.
                c = rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : c = -1 * c : End If
                If c = 1 Then : c = -10
                End If
                If c < 0 Then
                    s3 = "(" + c.ToString + ")" : s5 = c.ToString
                Else
                    s3 = c.ToString : s5 = s3
                End If

                a = rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : a = -1 * a : End If
                Select Case a
                    Case Is < -1 : s2 = a.ToString + kk
                    Case -1 : s2 = "-" + kk
                    Case 1 : s2 = kk
                    Case Is > 1 : s2 = a.ToString + kk
                End Select

                b = c * rnd.Next(1, 11) : If rnd.Next(0, 2) < 1 Then : b = -1 * b : End If
                If b < 0 Then
                    s1 = b.ToString
                Else
                    s1 = "+" + b.ToString
                End If
                monst(i) = "(" + s2 + s1 + ")" + "÷" + s3

                If c < 0 Then
                    a = -1 * a : b = -1 * b : c = -1 * c
                End If
                d = 1
                For j As Integer = 1 To 100

                    If a Mod j = 0 And b Mod j = 0 And c Mod j = 0 Then : d = j : End If
                Next
                a = a / d : b = b / d : c = c / d

                If c = 1 Then : Select Case a
                        Case Is < -1 : mkota(i) = a.ToString + kk
                        Case -1 : mkota(i) = "-" + kk
                        Case 1 : mkota(i) = kk
                        Case Is > 1 : mkota(i) = a.ToString + kk
                    End Select

                    If b <= 0 Then
                        mkota(i) += b.ToString
                    Else
                        mkota(i) += "+" + b.ToString
                    End If
                Else
                    If b <= 0 Then
                        s4 = b.ToString
                    Else
                        s4 = "+" + b.ToString
                    End If
                    Select Case a
                        Case Is < -1 : mkota(i) = "#" + a.ToString + kk + s4 + "/" + c.ToString + "#"
                        Case -1 : mkota(i) = "#" + "-" + kk + s4 + "/" + c.ToString + "#"
                        Case 1 : mkota(i) = "#" + kk + s4 + "/" + c.ToString + "#"
                        Case Is > 1 : mkota(i) = "#" + a.ToString + kk + s4 + "/" + c.ToString + "#"
                    End Select
                End If
                stkota(i) = "#" + s2 + s1 + "/" + s5 + "#"
                stkota(i + 10) = mkota(i)
                stkota(i + 20) = ""
                If c = 1 Or c = -1 Then
                    stkota(i) = mkota(i)
                    stkota(i + 10) = ""
                    stkota(i + 20) = ""
                End If

            ElseIf 6 <= z And z <= 9 Then
                ' Both a and b are multiples of c here, so the reduction always brings c to 1, and
                ' the answer is always an integer-coefficient expression placed in stkota(i).
                c = rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : c = -1 * c : End If
                If c = 1 Then : c = -10
                End If
                If c < 0 Then
                    s3 = "(" + c.ToString + ")" : s5 = c.ToString
                Else
                    s3 = c.ToString : s5 = s3
                End If

                a = c * rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : a = -1 * a : End If
                Select Case a
                    Case Is < -1 : s2 = a.ToString + kk
                    Case -1 : s2 = "-" + kk
                    Case 1 : s2 = kk
                    Case Is > 1 : s2 = a.ToString + kk
                End Select

                b = c * rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : b = -1 * b : End If
                If b < 0 Then
                    s1 = b.ToString
                Else
                    s1 = "+" + b.ToString
                End If
                monst(i) = "(" + s2 + s1 + ")" + "÷" + s3

                If c < 0 Then
                    a = -1 * a : b = -1 * b : c = -1 * c
                End If
                d = 1
                For j As Integer = 1 To 100

                    If a Mod j = 0 And b Mod j = 0 And c Mod j = 0 Then : d = j : End If
                Next
                a = a / d : b = b / d : c = c / d

                If c = 1 Then : Select Case a
                        Case Is < -1 : mkota(i) = a.ToString + kk
                        Case -1 : mkota(i) = "-" + kk
                        Case 1 : mkota(i) = kk
                        Case Is > 1 : mkota(i) = a.ToString + kk
                    End Select

                    If b <= 0 Then
                        mkota(i) += b.ToString
                    Else
                        mkota(i) += "+" + b.ToString
                    End If
                Else
                    If b <= 0 Then
                        s4 = b.ToString
                    Else
                        s4 = "+" + b.ToString
                    End If
                    Select Case a
                        Case Is < -1 : mkota(i) = "#" + a.ToString + kk + s4 + "/" + c.ToString + "#"
                        Case -1 : mkota(i) = "#" + "-" + kk + s4 + "/" + c.ToString + "#"
                        Case 1 : mkota(i) = "#" + kk + s4 + "/" + c.ToString + "#"
                        Case Is > 1 : mkota(i) = "#" + a.ToString + kk + s4 + "/" + c.ToString + "#"
                    End Select
                End If
                stkota(i) = "#" + s2 + s1 + "/" + s5 + "#"
                stkota(i + 10) = mkota(i)
                stkota(i + 20) = ""
                If c = 1 Or c = -1 Then
                    stkota(i) = mkota(i)
                    stkota(i + 10) = ""
                    stkota(i + 20) = ""
                End If
            End If

        Next
        Gyou2(0, 0, monst(0), 15)
        For i As Integer = 1 To 10

            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i) + "=" + mkota(i), 15)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i), 15)
            End If
        Next
        PictureBox1.Image = img
    End Sub
    Sub Mon3()
        syoki()
        miti(1) = 1

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)       '余分な四角形を消す
        monst(0) = "次の計算をしなさい。" : Dim a, b, c, d, e As Integer
        Dim s1, s2, s5, s6 As String : s1 = "" : s2 = "" : s5 = "" : s6 = "" : Dim s7, s8, s9 As String : s7 = "" : s8 = "" : s9 = ""

        For i As Integer = 1 To 10
            ' Here r=8 selects "ab", and the variable is redrawn per problem.
            Dim r As Integer = (rnd.Next(0, 10)) : Dim s4 As String = ""
            If r >= 0 And r <= 5 Then : s4 = "x"
            ElseIf r = 6 Then : s4 = "a"
            ElseIf r = 7 Then : s4 = "b"
            ElseIf r = 8 Then : s4 = "ab"
            ElseIf r = 9 Then : s4 = "x^" : End If
            ' Draws a numerator a·s4+b over c ≥ 2 and divides all three by their largest common
            ' divisor. It redraws when c collapses to 1, so the problem always shows a real
            ' fraction. Example: a=4, b=2, c=2 gives e=2 and c=1, so it draws again.
            Do
                a = rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : a = -1 * a : End If
                b = rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : b = -1 * b : End If
                c = rnd.Next(2, 10)
                'これから約分する
                e = 1
                For j As Integer = 1 To 20

                    If a Mod j = 0 And b Mod j = 0 And c Mod j = 0 Then : e = j : End If
                Next
                a = a / e : b = b / e : c = c / e
            Loop Until c <> 1

            Select Case a
                Case Is < -1 : s1 = a.ToString + s4
                Case -1 : s1 = "-" + s4
                Case 1 : s1 = s4
                Case Is > 1 : s1 = a.ToString + s4
            End Select

            If b <= 0 Then
                s2 = b.ToString
            Else
                s2 = "+" + b.ToString
            End If

            s5 = c.ToString
            ' d is c times 1 to 5 with a random sign, so d/c is whole and the product has integer
            ' coefficients.
            d = c * rnd.Next(1, 6) : If rnd.Next(0, 2) < 1 Then : d = -1 * d : End If
            If d < 0 Then
                s6 = "(" + d.ToString + ")"
                s8 = d.ToString
            Else
                s6 = d.ToString
                s8 = s6
            End If

            ' d / c yields a Double, but since d is a multiple of c its text is a whole number; s7
            ' is parenthesized when negative for use after "×".
            If d / c < 0 Then
                s7 = "(" + (d / c).ToString + ")"
                s9 = (d / c).ToString
            Else
                s7 = (d / c).ToString
                s9 = s7
            End If

            ' Puts the fraction before or after the number at random; the step shows c already
            ' cancelled, as the numerator times d/c.
            Select Case rnd.Next(0, 2)
                Case 0
                    monst(i) = "#" + s1 + s2 + "/" + s5 + "#" + "×" + s6
                    stkota(i) = "(" + s1 + s2 + ")" + "×" + s7
                Case 1
                    monst(i) = s8 + "×" + "#" + s1 + s2 + "/" + s5 + "#"
                    stkota(i) = s9 + "×" + "(" + s1 + s2 + ")"
            End Select
            ' Answer coefficients. Example: a=2, b=-1, c=3, d=-6 gives problem "#2x-1/3#×(-6)",
            ' step "(2x-1)×(-2)" and answer "-4x+2".
            a = (a * d) / c : b = (b * d) / c
            Select Case a
                Case Is < -1 : s1 = a.ToString + s4
                Case -1 : s1 = "-" + s4
                Case 1 : s1 = s4
                Case Is > 1 : s1 = a.ToString + s4
            End Select

            If b <= 0 Then
                s2 = b.ToString
            Else
                s2 = "+" + b.ToString
            End If
            mkota(i) = s1 + s2
            stkota(i + 10) = mkota(i)
            stkota(i + 20) = ""
        Next
        Gyou2(0, 0, monst(0), 15)
        For i As Integer = 1 To 10

            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i) + "=" + mkota(i), 15)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i), 15)
            End If
        Next
        PictureBox1.Image = img
    End Sub
    Sub mon4()
        syoki()
        miti(1) = 1
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)       '余分な四角形を消す
        monst(0) = "次の計算をしなさい。" : Dim a, b, c As Integer
        Dim s1, s2, s4, s5 As String : s1 = "" : s2 = "" : s4 = "" : s5 = ""

        For i As Integer = 1 To 10
            ' The range 0 to 10 adds "y" as an eleventh choice.
            Dim r As Integer = (rnd.Next(0, 11)) : Dim s3 As String = ""
            If r >= 0 And r <= 5 Then : s3 = "x"
            ElseIf r = 6 Then : s3 = "a"
            ElseIf r = 7 Then : s3 = "b"
            ElseIf r = 8 Then : s3 = "xy"
            ElseIf r = 9 Then : s3 = "x^"
            ElseIf r = 10 Then : s3 = "y" : End If
            a = rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : a = -1 * a : Else : a = a : End If
            Select Case a
                Case Is < -1 : s1 = a.ToString + s3
                Case -1 : s1 = "-" + s3
                Case 1 : s1 = s3
                Case Is > 1 : s1 = a.ToString + s3
            End Select

            ' The second term always carries a sign, so b=1 prints as "+x" and b=-1 as "-x".
            b = rnd.Next(1, 10) : If rnd.Next(0, 2) < 1 Then : b = -1 * b : Else : b = b : End If
            Select Case b
                Case Is < -1 : s2 = b.ToString + s3
                Case -1 : s2 = "-" + s3
                Case 1 : s2 = "+" + s3
                Case Is > 1 : s2 = "+" + b.ToString + s3
            End Select
            monst(i) = s1 + s2

            ' Coefficients cancel when c=0, and the answer is then "0" with no variable.
            c = a + b
            Select Case c
                Case Is < -1 : mkota(i) = c.ToString + s3
                Case -1 : mkota(i) = "-" + s3
                Case 0 : mkota(i) = "0"
                Case 1 : mkota(i) = s3
                Case Is > 1 : mkota(i) = c.ToString + s3
            End Select
            ' The working step factors out the variable. Example: a=3, b=-5 gives problem "3x-5x",
            ' step "(3-5)x" and answer "-2x".
            If b < 0 Then
                stkota(i) = (("(" + a.ToString) + b.ToString) + ")" + s3
            Else
                stkota(i) = (("(" + a.ToString) + "+" + b.ToString) + ")" + s3
            End If

            stkota(i + 10) = mkota(i)
            stkota(i + 20) = ""
        Next
        Gyou2(0, 0, monst(0), 15)
        For i As Integer = 1 To 10

            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i) + "=" + mkota(i), 15)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i), 15)
            End If
        Next
        PictureBox1.Image = img
    End Sub
End Class
