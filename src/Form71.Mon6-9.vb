' Builds and shows worksheets of ten linear equations in one unknown, in four variants: decimal
' coefficients (Mon6), a fraction in every term (Mon7), a fraction over the whole right side
' (Mon8), and fractions over both sides (Mon9). Each method draws coefficients from rnd and solves
' the equation exactly with integer arithmetic and a common-divisor search. It draws again until
' the answer's denominator is small. It then fills the shared arrays: monst holds the problem
' text, mkota the answer, and stkota three step rows per problem at indices n, n+10 and n+20.
' Fractions in these strings are written as "#numerator/denominator#", with a sign or the letter
' outside the markers. Every method calls syoki first, sets miti(1) and miti(2), paints g white,
' passes the title and rows to Gyou2, and finally assigns img to PictureBox1.
Partial Public Class Form71
    'ピクチャーボックスに出力するもの

    'その他定義するもの

    '一次関数の式==================================================================================================================
    Public Sub Mon6()
        ' Makes ten problems of the form (a/100)u + c/100 = (b/100)u + d/100, where u is the
        ' chosen letter, with answer (d-c)/(a-b) in lowest terms. syoki runs before any array is
        ' filled or anything is drawn.
        syoki()
        miti(1) = 3     '単元
        miti(2) = 3     '難度

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"  'モンスト（0）に問題文を掲載

        Dim a, b, c, d, e, f, g2, xn As Integer
        Dim xk, yk, cs, ck, dk As String
        xk = ""
        yk = 22
        cs = ""
        ck = ""
        dk = ""
        Dim plus = ""
        Dim hugou = ""
        For tw = 1 To 10

            ' rnd.Next(0, 11) returns 0 to 10, so the letter is x for 8 of the 11 outcomes and a,
            ' b or y for one outcome each.
            xn = rnd.Next(0, 11)
            If 0 <= xn And xn <= 7 Then '0~7 ならx
                dk = "x"
            ElseIf xn = 8 Then 'a
                dk = "a"
            ElseIf xn = 9 Then 'b
                dk = "b"
            ElseIf xn = 10 Then 'ｙ
                dk = "y"
            End If


            ' Each pass draws a complete set of a, b, c and d. The loop ends only when the reduced
            ' answer's denominator is 1 to 5.
            Do
                '小数化範囲
                a = rnd.Next(1, 20) * 5
                If rnd.Next(0, 2) < 1 Then
                    a = -1 * a
                End If
                xk = (a / 100).ToString
                ' b is a multiple of 10 (10 to 90) in two of five draws, a multiple of 5 (5 to 95)
                ' in one of five, and any integer from 1 to 99 in two of five. So b/100 has one or
                ' two decimal places.
                Select Case rnd.Next(0, 5)
                    Case 0 To 1
                        b = rnd.Next(1, 10) * 10
                    Case 2
                        b = rnd.Next(1, 20) * 5
                    Case 3 To 4
                        b = rnd.Next(1, 100)
                End Select
                If rnd.Next(0, 2) < 1 Then
                    b = -1 * b
                End If
                yk = (b / 100).ToString
                ' c may be 0 and can reach 199, so the left constant can be missing, below 1, or
                ' above 1, such as 1.8.
                Select Case rnd.Next(0, 5)
                    Case 0 To 1
                        c = rnd.Next(0, 10) * 20
                    Case 2
                        c = rnd.Next(0, 20) * 10
                    Case 3 To 4
                        c = rnd.Next(0, 200)
                End Select

                If rnd.Next(0, 2) < 1 Then
                    c = -1 * c
                End If
                ' plus carries its own sign: a negative value already starts with "-", a positive
                ' one gets "+", and zero adds nothing, so the left side reads like 0.3x+0.4 or
                ' just 0.3x.
                Select Case c
                    Case Is < 0
                        plus = (c / 100).ToString
                    Case 0
                        plus = ""
                    Case Is > 0
                        plus = "+" & (c / 100).ToString

                End Select
                ' When c is 0 the left side has no constant, so d starts at 1 and the right side
                ' always shows one. If c is nonzero, d may be 0.
                If c = 0 Then
                    Select Case rnd.Next(0, 5)
                        Case 0 To 1
                            d = rnd.Next(1, 10) * 20
                        Case 2
                            d = rnd.Next(1, 20) * 10
                        Case 3 To 4
                            d = rnd.Next(1, 200)
                    End Select
                Else
                    Select Case rnd.Next(0, 5)
                        Case 0 To 1
                            d = rnd.Next(0, 10) * 20
                        Case 2
                            d = rnd.Next(0, 20) * 10
                        Case 3 To 4
                            d = rnd.Next(0, 200)
                    End Select
                End If

                Select Case d
                    Case Is < 0
                        cs = (d / 100).ToString
                    Case 0
                        cs = ""
                    Case Is > 0
                        cs = "+" & (d / 100).ToString
                End Select
                ' Example: a=30, b=-20, c=40, d=-60 gives "0.3x+0.4=-0.2x-0.6".
                monst(tw) = xk & dk & plus & "=" & yk & dk & cs

                '最後に答えが分数か判断（f=1 or 2 or3 or4 or5）  
                e = d - c
                f = a - b
                ' The sign moves into the numerator so that f is positive for the divisor loop and
                ' the exit test.
                If f < 0 Then
                    e = -1 * e
                    f = -1 * f
                End If
                If f < 0 Then
                    e = -1 * e
                    f = -1 * f
                End If
                g2 = 1
                ' This keeps the largest common divisor of e and f. When e is 0 every l divides it,
                ' so the answer reduces to 0 over 1.
                For l = 1 To f
                    If e Mod l = 0 And f Mod l = 0 Then
                        g2 = l
                    End If
                Next l
                ' In the example the largest common divisor is 50, giving e = -2 and f = 1. If a
                ' equals b, f is 0, the For loop runs no times, f stays 0, and the Do loop draws
                ' again.
                e = CInt(e / g2)
                f = CInt(f / g2)
            Loop Until f = 1 Or f = 2 Or f = 3 Or f = 4 Or f = 5

            '答え
            If f = 1 Then
                ' A denominator of 1 gives a plain integer answer such as "x=-2".
                mkota(tw) = dk & "=" & e.ToString
            Else
                ' For a fraction the sign is placed before the markers, so e = -3 and f = 4 give
                ' "x=-#3/4#".
                If e < 0 Then
                    hugou = "-"
                Else
                    hugou = ""
                End If
                If e = 0 Then
                    mkota(tw) = dk & "=0"
                Else
                    mkota(tw) = dk & "=" & hugou & "#" & Math.Abs(e).ToString & "/" & f.ToString & "#"
                End If
            End If

            '式の値の小数の設定を修正 
            f = 1
            ' The step rows show the equation cleared of decimals. Dividing a, b, c and d by f
            ' shows it multiplied by 100/f: by 100 in general, and by 10 when all four are
            ' multiples of 10 (0 counts as one).
            If a Mod 10 = 0 And b Mod 10 = 0 And c Mod 10 = 0 And d Mod 10 = 0 Then
                f = 10
            End If
            If a Mod 100 = 0 And b Mod 100 = 0 And c Mod 100 = 0 And d Mod 100 = 0 Then
                f = 100
            End If
            '式に代入
            Select Case a / f
                Case Is < -1
                    xk = (a / f).ToString
                Case -1
                    xk = "-"
                Case 1
                    xk = ""
                Case Is > 1
                    xk = (a / f).ToString
            End Select
            ' yk and ck carry the opposite sign of b and c, because the first step row moves the
            ' b-term to the left and c to the right. A coefficient of ±1 appears as its sign
            ' alone.
            Select Case b / f
                Case Is < -1
                    yk = "+" & Math.Abs(b / f).ToString
                Case -1
                    yk = "+"
                Case 1
                    yk = "-"
                Case Is > 1
                    yk = "-" & Math.Abs(b / f).ToString
            End Select
            cs = (d / f).ToString
            If c < 0 Then
                ck = "+" & Math.Abs(c / f).ToString
            Else
                ck = "-" & Math.Abs(c / f).ToString
            End If
            Dim same = False
            ' Continuing the example with f = 10: "3x+2x=-6-4".
            stkota(tw) = xk & dk & yk & dk & "=" & cs & ck

            '求解の問題　途中式
            Select Case (a - b) / f
                Case Is < -1
                    xk = ((a - b) / f).ToString
                Case -1
                    xk = "-"
                Case 1
                    xk = ""
                Case Is > 1
                    xk = ((a - b) / f).ToString
            End Select

            ' The second step row is the collected form ((a-b)/f)u = (d-c)/f, in the example
            ' "5x=-10".
            cs = ((d - c) / f).ToString
            stkota(tw + 10) = xk & dk & "=" & cs

            ' The rows are compared as strings. The third row holds the answer only when it
            ' differs from the collected form; if the collected form already reads "x=-2", the
            ' third row is left empty.
            If stkota(tw + 10) = mkota(tw) Then
                stkota(tw + 20) = ""
            Else
                stkota(tw + 20) = mkota(tw)
            End If

        Next tw


        ' The title goes at the top, and problem n is passed with y = 55·n, so rows 1 to 10 span y
        ' 55 to 550. When RadioButton5 is checked, the answer is also passed at x 470 on the same
        ' row.
        Gyou2(0, 0, monst(0), 15)
        For Tateten = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (Tateten - 1) + 55, "(" & Tateten.ToString & ") " & monst(Tateten), 25)
                Gyou2(470, 55 * (Tateten - 1) + 55, mkota(Tateten), 25)

            Else
                Gyou2(0, 55 * (Tateten - 1) + 55, "(" & Tateten.ToString & ") " & monst(Tateten), 25)
            End If
            '出力
        Next Tateten
        ' img is assigned only after all ten rows are passed to Gyou2.
        PictureBox1.Image = img
    End Sub


    ''' <summary>
    ''' Makes ten problems (a/e)u + d/i = (b/f)u + c/h, where each coefficient is a reduced fraction
    ''' with one-digit parts. Each answer is in lowest terms with a denominator from 1 to 5.
    ''' </summary>
    Public Sub Mon7()
        syoki()
        'モンスト配列に定義
        miti(1) = 3     '単元
        miti(2) = 2     '難度

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"  'モンスト（0）に問題文を掲載

        Dim a, b, c, d, e, f, g2, xn, h, i, k, m, n As Integer
        Dim xk, yk, cs, ck, dk As String
        xk = ""
        yk = 22
        cs = ""
        ck = ""
        dk = ""
        Dim plus = ""
        Dim hugou = ""

        For tw = 1 To 10

            xn = rnd.Next(0, 11)
            If 0 <= xn And xn <= 7 Then '0~7 ならx
                dk = "x"
            ElseIf xn = 8 Then 'a
                dk = "a"
            ElseIf xn = 9 Then 'b
                dk = "b"
            ElseIf xn = 10 Then 'ｙ
                dk = "y"
            End If

            Do
                '最後に答えが分数(分母1.2.3.4.5)か判断

                '重複させない (x,y)=(a/e,b/f)
                'a,b,e,fは小さい数(++)
                Do
                    ' The inner loop draws the u-coefficients a/e and b/f and reduces each by the
                    ' largest common divisor among 1 to 15. That range covers parts up to 9; for
                    ' example -6/4 becomes -3/2.
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    e = rnd.Next(1, 10)
                    g2 = a
                    h = e
                    k = 1
                    For l = 1 To 15
                        If g2 Mod l = 0 And h Mod l = 0 Then
                            k = l
                        End If
                    Next l
                    g2 = CInt(g2 / k)
                    h = CInt(h / k)
                    a = g2
                    e = h
                    b = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    f = rnd.Next(1, 10)
                    g2 = b
                    h = f
                    k = 1
                    For l = 1 To 15
                        If g2 Mod l = 0 And h Mod l = 0 Then
                            k = l
                        End If
                    Next l
                    g2 = CInt(g2 / k)
                    h = CInt(h / k)
                    b = g2
                    f = h
                Loop Until a <> b And e <> f

                ' The inner loop exits only when a≠b and e≠f after reduction. That makes a/e and
                ' b/f different fractions, so a·f - b·e is never 0. The constants c/h and d/i are
                ' reduced the same way.
                c = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    c = -1 * c
                End If
                h = rnd.Next(1, 10)
                g2 = c
                i = h
                m = 1
                For l = 1 To 15
                    If g2 Mod l = 0 And i Mod l = 0 Then
                        m = l
                    End If
                Next l
                g2 = CInt(g2 / m)
                i = CInt(i / m)
                c = g2
                h = i
                d = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    d = -1 * d
                End If
                i = rnd.Next(1, 10)
                g2 = d
                k = i
                m = 1
                For l = 1 To 15
                    If g2 Mod l = 0 And k Mod l = 0 Then
                        m = l
                    End If
                Next l
                g2 = CInt(g2 / m)
                k = CInt(k / m)
                d = g2
                i = k


                ' From (a/e - b/f)u = c/h - d/i, the answer is u = (c·i - d·h)·e·f / (h·i·(a·f -
                ' b·e)). g2 is the numerator and k the denominator.
                g2 = (c * i - d * h) * e * f
                k = h * i * (a * f - b * e)

                ' The sign moves to g2 so that the exit test sees a positive k.
                If k < 0 Then
                    g2 = -1 * g2
                    k = -1 * k
                End If
                m = 1
                For l = 1 To 1000
                    If g2 Mod l = 0 And k Mod l = 0 Then
                        m = l
                    End If
                Next l
                ' Only divisors up to 1000 are tried, and the outer loop repeats unless k ends up
                ' from 1 to 5. Example: a/e = 1/2, b/f = -1/3, c/h = 3, d/i = 1/2 gives g2 = 30
                ' and k = 10, so the divisor is 10 and the answer is x = 3. When c/h equals d/i,
                ' g2 is 0 and every l divides it.
                g2 = CInt(g2 / m)
                k = CInt(k / m)
            Loop Until k = 1 Or k = 2 Or k = 3 Or k = 4 Or k = 5

            '答え
            If k = 1 Then
                ' A denominator of 1 gives an integer answer such as "x=3".
                mkota(tw) = dk & "=" & g2.ToString
            Else
                ' The sign goes before the fraction markers, and a zero numerator is replaced by
                ' plain "u=0" just below.
                If g2 > 0 Then
                    hugou = ""
                Else
                    hugou = "-"
                End If
                mkota(tw) = dk & "=" & hugou & "#" & Math.Abs(g2).ToString & "/" & k.ToString & "#"
                If g2 = 0 Then
                    mkota(tw) = dk & "=0"
                End If
            End If

            'e.fをもとの式(A,B)=(a/e,b/f)に代入


            If e = 1 Then
                ' Coefficient text includes the letter. An integer shows ±1 by its sign alone; a
                ' fraction shows as "-#3/2#x" or "#3/2#x".
                Select Case a
                    Case Is < -1
                        xk = a.ToString & dk
                    Case -1
                        xk = "-" & dk
                    Case 1
                        xk = dk
                    Case Is > 1
                        xk = a.ToString & dk
                End Select
            Else
                If a < 0 Then
                    xk = "-" & "#" & Math.Abs(a).ToString & "/" & e.ToString & "#" & dk
                Else
                    xk = "#" & Math.Abs(a).ToString & "/" & e.ToString & "#" & dk
                End If
            End If

            If f = 1 Then
                Select Case b
                    Case Is < -1
                        yk = b.ToString & dk
                    Case -1
                        yk = "-" & dk
                    Case 1
                        yk = dk
                    Case Is > 1
                        yk = b.ToString & dk
                End Select
            Else
                If b < 0 Then
                    yk = "-" & "#" & Math.Abs(b).ToString & "/" & f.ToString & "#" & dk
                Else
                    yk = "#" & Math.Abs(b).ToString & "/" & f.ToString & "#" & dk
                End If
            End If

            ' The constants follow a u-term, so each gets an explicit leading sign, such as
            ' "+#1/2#" or "-4".
            If i = 1 Then
                Select Case d
                    Case Is < 0
                        cs = d.ToString
                    Case 0
                        cs = ""
                    Case Is > 0
                        cs = "+" & d.ToString
                End Select

            Else
                If d < 0 Then
                    cs = "-" & "#" & Math.Abs(d).ToString & "/" & i.ToString & "#"
                Else
                    cs = "+" & "#" & Math.Abs(d).ToString & "/" & i.ToString & "#"
                End If

            End If

            If h = 1 Then
                Select Case c
                    Case Is < 0
                        ck = c.ToString
                    Case 0
                        ck = ""
                    Case Is > 0
                        ck = "+" & c.ToString
                End Select
            Else
                If c < 0 Then
                    ck = "-" & "#" & Math.Abs(c).ToString & "/" & h.ToString & "#"
                Else
                    ck = "+" & "#" & Math.Abs(c).ToString & "/" & h.ToString & "#"
                End If
            End If

            ' With the example values the problem reads "#1/2#x+#1/2#=-#1/3#x+3".
            monst(tw) = xk & cs & "=" & yk & ck


            ' Both sides are multiplied by n, which Smallbai builds from the four denominators e,
            ' f, h and i. The step rows print a·n/e, b·n/f, c·n/h and d·n/i, computed with
            ' floating division.
            n = Smallbai(e, f)
            m = Smallbai(h, i)
            n = Smallbai(n, m)

            '値を入れる
            If a * n / e > 1 Or a * n / e < -1 Then
                xk = (a * n / e).ToString
            ElseIf a * n / e = -1 Then
                xk = "-"
            ElseIf a * n / e = 1 Then
                xk = ""
            End If

            ' As in Mon6, b and d are printed with the opposite sign, because the first step row
            ' moves the b-term to the left and d to the right.
            If b * n / f < -1 Then
                yk = "+" & Math.Abs(b * n / f).ToString
            ElseIf b * n / f = -1 Then
                yk = "+"
            ElseIf b * n / f = 1 Then
                yk = "-"
            ElseIf b * n / f > 1 Then
                yk = "-" & Math.Abs(b * n / f).ToString
            End If

            ck = (c * n / h).ToString
            '-----------------------------

            If d * n / i < 0 Then
                cs = "+" & Math.Abs(d * n / i).ToString
            Else
                cs = "-" & Math.Abs(d * n / i).ToString
            End If


            ' The first step row has the form (an/e)u - (bn/f)u = cn/h - dn/i.
            stkota(tw) = xk & dk & yk & dk & "=" & ck & cs


            '----------------------------------------------------------------------
            '求解の問題　途中式
            Select Case a * n / e - b * n / f
                Case Is < -1
                    xk = (a * n / e - b * n / f).ToString
                Case -1
                    xk = "-"
                Case 1
                    xk = ""
                Case Is > 1
                    xk = (a * n / e - b * n / f).ToString
            End Select

            ' The collected coefficient a·n/e - b·n/f is not 0, because the two fractions differ.
            cs = (c * n / h - d * n / i).ToString
            stkota(tw + 10) = xk & dk & "=" & cs

            ' The third row is empty when the collected form already matches the answer string, as
            ' in Mon6.
            If stkota(tw + 10) = mkota(tw) Then
                stkota(tw + 20) = ""
            Else
                stkota(tw + 20) = mkota(tw)
            End If

        Next tw

        ' The layout is the same as in Mon6: rows are 55 apart, and the answer goes at x 470 only
        ' when RadioButton5 is checked.
        Gyou2(0, 0, monst(0), 15)
        For Tateten = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (Tateten - 1) + 55, "(" & Tateten.ToString & ") " & monst(Tateten), 25)
                Gyou2(470, 55 * (Tateten - 1) + 55, mkota(Tateten), 25)

            Else
                Gyou2(0, 55 * (Tateten - 1) + 55, "(" & Tateten.ToString & ") " & monst(Tateten), 25)
            End If
            '出力
        Next Tateten
        PictureBox1.Image = img
    End Sub
    'END================================================================================================================================
    Public Sub Mon8()
        ' Makes ten problems (a/e)u + c = (b·u + d)/f. Here c and d are unreduced integers from ±1
        ' to ±9, and a/e and b/f are reduced as in Mon7. Answers may have denominators up to 10.
        syoki()
        'モンスト配列に定義
        miti(1) = 3     '単元
        miti(2) = 3     '難度

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"  'モンスト（0）に問題文を掲載

        Dim a, b, c, d, e, f, g2, xn, h, k As Integer
        Dim xk, yk, cs, ck, dk As String
        xk = ""
        yk = 22
        cs = ""
        ck = ""
        dk = ""
        Dim plusminus1, plusminus2 As String
        plusminus1 = ""
        plusminus2 = ""
        Dim plus = ""
        Dim hugou = ""

        For tw = 1 To 10
            'ｘを決定
            xn = rnd.Next(0, 11)
            If 0 <= xn And xn <= 7 Then '0~7 ならx
                dk = "x"
            ElseIf xn = 8 Then 'a
                dk = "a"
            ElseIf xn = 9 Then 'b
                dk = "b"
            ElseIf xn = 10 Then 'ｙ
                dk = "y"
            End If

            Do
                '重複させない (x,y)=(a/e,b/f)
                'a,b,e,fは小さい数(++)
                Do
                    ' This inner loop is the same as in Mon7, so a·f - b·e is never 0.
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    e = rnd.Next(1, 10)
                    g2 = a
                    h = e
                    k = 1
                    For l = 1 To 15
                        If g2 Mod l = 0 And h Mod l = 0 Then
                            k = l
                        End If
                    Next l
                    g2 = CInt(g2 / k)
                    h = CInt(h / k)
                    a = g2
                    e = h
                    b = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    f = rnd.Next(1, 10)
                    g2 = b
                    h = f
                    k = 1
                    For l = 1 To 15
                        If g2 Mod l = 0 And h Mod l = 0 Then
                            k = l
                        End If
                    Next l
                    g2 = CInt(g2 / k)
                    h = CInt(h / k)
                    b = g2
                    f = h
                Loop Until a <> b And e <> f

                c = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    c = -1 * c
                End If
                d = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    d = -1 * d
                End If

                ' Multiplying by e·f gives a·f·u + c·e·f = b·e·u + d·e, so u = e(d - c·f)/(a·f -
                ' b·e). Both parts carry an extra factor f, which the divisor search cancels.
                g2 = (d - c * f) * e * f
                h = (a * f - b * e) * f
                If h < 0 Then
                    g2 = -1 * g2
                    h = -1 * h
                End If
                k = 1
                ' Example: a/e = 3/2, c = 2, b = 1, d = -1, f = 4 gives g2 = -72 and h = 40. The
                ' divisor is 8, so g2 = -9, h = 5, and the answer is "x=-#9/5#".
                For l = 1 To 2000
                    If g2 Mod l = 0 And h Mod l = 0 Then
                        k = l
                    End If
                Next l
                ' The exit test is h ≤ 10 rather than 1 to 5, so answers such as 9/10 are kept
                ' here.
                g2 = CInt(g2 / k)
                h = CInt(h / k)
                '最後に答えの分母が10以下か判断
            Loop Until h <= 10

            '答え
            If h = 1 Then
                mkota(tw) = dk & "=" & g2.ToString
            Else
                If g2 > 0 Then
                    hugou = ""
                Else
                    hugou = "-"
                End If
                mkota(tw) = dk & "=" & hugou & "#" & Math.Abs(g2).ToString & "/" & h.ToString & "#"
                If g2 = 0 Then
                    mkota(tw) = dk & "=0"
                End If
            End If

            'e.fをもとの式(A,B)=(a/e,b/f)に代入
            If e = 1 Then
                Select Case a
                    Case Is < -1
                        xk = a.ToString & dk
                    Case -1
                        xk = "-" & dk
                    Case 1
                        xk = dk
                    Case Is > 1
                        xk = a.ToString & dk
                End Select
            Else
                If a < 0 Then
                    xk = "-" & "#" & Math.Abs(a).ToString & "/" & e.ToString & "#" & dk
                Else
                    xk = "#" & Math.Abs(a).ToString & "/" & e.ToString & "#" & dk
                End If
            End If

            'dの+-を分ける
            If d < 0 Then
                plusminus1 = d.ToString
            Else
                plusminus1 = "+" & d.ToString
            End If

            ' b is printed without a denominator, because f divides the whole numerator b·u + d.
            ' When f is 1 the markers are dropped, otherwise the text is like "#x-1/4#".
            Select Case b
                Case Is < -1
                    yk = b.ToString & dk
                Case -1
                    yk = "-" & dk
                Case 1
                    yk = dk
                Case Is > 1
                    yk = b.ToString & dk
            End Select

            If f = 1 Then
                cs = yk & plusminus1
            Else
                cs = "#" & yk & plusminus1 & "/" & f.ToString & "#"
            End If

            'cの+-を分ける
            If c < 0 Then
                plusminus2 = c.ToString
            Else
                plusminus2 = "+" & c.ToString
            End If

            ' With the example values the problem reads "#3/2#x+2=#x-1/4#".
            monst(tw) = xk & plusminus2 & "=" & cs

            ' Both sides are multiplied by k, which Smallbai builds from e and f. The rows print
            ' a·k/e, b·k/f, d·k/f and c·k.
            k = Smallbai(e, f)

            '値を入れる
            If a * k / e > 1 Or a * k / e < -1 Then
                xk = (a * k / e).ToString
            ElseIf a * k / e = -1 Then
                xk = "-"
            ElseIf a * k / e = 1 Then
                xk = ""
            End If
            If b * k / f < -1 Then
                yk = "+" & Math.Abs(b * k / f).ToString
            ElseIf b * k / f = -1 Then
                yk = "+"
            ElseIf b * k / f = 1 Then
                yk = "-"
            ElseIf b * k / f > 1 Then
                yk = "-" & Math.Abs(b * k / f).ToString
            End If
            If d * k / f < 0 Then
                cs = (d * k / f).ToString
            Else
                cs = (d * k / f).ToString
            End If

            ' c·k gets the opposite sign because c moves to the right side, while d·k/f just above
            ' keeps its own sign.
            If c * k < 0 Then
                plusminus1 = "+" & Math.Abs(c * k).ToString
            Else
                plusminus1 = "-" & Math.Abs(c * k).ToString
            End If

            ' The first step row has the form (ak/e)u - (bk/f)u = dk/f - ck.
            stkota(tw) = xk & dk & yk & dk & "=" & cs & plusminus1

            '途中式
            '-----------------------

            Select Case a * k / e - b * k / f
                Case Is < -1
                    xk = (a * k / e - b * k / f).ToString
                Case -1
                    xk = "-"
                Case 1
                    xk = ""
                Case Is > 1
                    xk = (a * k / e - b * k / f).ToString
            End Select
            ' The collected constant is d·k/f - c·k, printed with its own sign.
            cs = (d * k / f - c * k).ToString
            stkota(tw + 10) = xk & dk & "=" & cs

            ' The third row is empty when the collected form already equals the answer string.
            If stkota(tw + 10) = mkota(tw) Then
                stkota(tw + 20) = ""
            Else
                stkota(tw + 20) = mkota(tw)
            End If
        Next tw

        ' The layout is the same as in Mon6 and Mon7.
        Gyou2(0, 0, monst(0), 15)
        For tateten = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (tateten - 1) + 55, "(" & tateten.ToString & ") " & monst(tateten), 25)
                Gyou2(470, 55 * (tateten - 1) + 55, mkota(tateten), 25)

            Else
                Gyou2(0, 55 * (tateten - 1) + 55, "(" & tateten.ToString & ") " & monst(tateten), 25)
            End If
            '出力
        Next tateten
        PictureBox1.Image = img
    End Sub
    'END================================================================================================================================
    Public Sub Mon9()
        ' Makes ten problems (a·u + c)/e = (b·u + d)/f. The u-coefficients and denominators are
        ' reduced pairs drawn as in Mon7, and c and d are integers from ±1 to ±9.
        syoki()
        'モンスト配列に定義
        miti(1) = 3     '単元
        miti(2) = 2     '難度

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"  'モンスト（0）に問題文を掲載

        Dim a, b, c, d, e, f, g2, xn, h, k As Integer
        Dim xk, yk, cs, ck, dk As String
        xk = ""
        yk = 22
        cs = ""
        ck = ""
        dk = ""
        Dim plusminus1, plusminus2 As String
        plusminus1 = ""
        plusminus2 = ""
        Dim plus = ""
        Dim hugou = ""

        For tw = 1 To 10
            'ｘを決定
            xn = rnd.Next(0, 11)
            If 0 <= xn And xn <= 7 Then '0~7 ならx
                dk = "x"
            ElseIf xn = 8 Then 'a
                dk = "a"
            ElseIf xn = 9 Then 'b
                dk = "b"
            ElseIf xn = 10 Then 'ｙ
                dk = "y"
            End If

            Do
                '重複させない (x,y)=(a/e,b/f)
                'a,b,e,fは小さい数(++)
                Do
                    ' This is the same inner loop as in Mon7 and Mon8, so a·f - b·e cannot be 0.
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    e = rnd.Next(1, 10)
                    g2 = a
                    h = e
                    k = 1
                    For l = 1 To 15
                        If g2 Mod l = 0 And h Mod l = 0 Then
                            k = l
                        End If
                    Next l
                    g2 = CInt(g2 / k)
                    h = CInt(h / k)
                    a = g2
                    e = h
                    b = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    f = rnd.Next(1, 10)
                    g2 = b
                    h = f
                    k = 1
                    For l = 1 To 15
                        If g2 Mod l = 0 And h Mod l = 0 Then
                            k = l
                        End If
                    Next l
                    g2 = CInt(g2 / k)
                    h = CInt(h / k)
                    b = g2
                    f = h
                Loop Until a <> b And e <> f

                c = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    c = -1 * c
                End If
                d = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    d = -1 * d
                End If
                ' Cross-multiplying f(a·u + c) = e(b·u + d) gives u = (d·e - c·f)/(a·f - b·e).
                ' Example: a=2, e=3, c=1, b=1, f=2, d=-3 gives g2 = -11 and h = 1, so the answer
                ' is "x=-11".
                g2 = d * e - c * f
                h = a * f - b * e
                If h < 0 Then
                    g2 = -1 * g2
                    h = -1 * h
                End If
                k = 1
                ' Both |g2| and h are at most 81+81 = 162, so trying divisors up to 200 finds the
                ' true common divisor. When g2 is 0, every l divides it, h reduces to 1, and the
                ' answer is u=0.
                For l = 1 To 200
                    If g2 Mod l = 0 And h Mod l = 0 Then
                        k = l
                    End If
                Next l
                g2 = CInt(g2 / k)
                h = CInt(h / k)

            Loop Until h <= 10

            '答え
            If h = 1 Then
                mkota(tw) = dk & "=" & g2.ToString
            Else
                If g2 > 0 Then
                    hugou = ""
                Else
                    hugou = "-"
                End If
                mkota(tw) = dk & "=" & hugou & "#" & Math.Abs(g2).ToString & "/" & h.ToString & "#"
                If g2 = 0 Then
                    mkota(tw) = dk & "=0"
                End If
            End If

            'e.fをもとの式(A,B)=(a/e,b/f)に代入
            Select Case a
                Case Is < -1
                    yk = a.ToString & dk
                Case -1
                    yk = "-" & dk
                Case 1
                    yk = dk
                Case Is > 1
                    yk = a.ToString & dk
            End Select

            ' The left numerator is the a-term followed by c with its sign. It is wrapped over e
            ' unless e is 1.
            If c < 0 Then
                plusminus1 = c.ToString
            Else
                plusminus1 = "+" & c.ToString
            End If

            If e = 1 Then
                xk = yk & plusminus1
            Else
                xk = "#" & yk & plusminus1 & "/" & e.ToString & "#"
            End If

            'dの+-を分ける
            If d < 0 Then
                plusminus2 = d.ToString
            Else
                plusminus2 = "+" & d.ToString
            End If

            Select Case b
                Case Is < -1
                    ck = b.ToString & dk
                Case -1
                    ck = "-" & dk
                Case 1
                    ck = dk
                Case Is > 1
                    ck = b.ToString & dk
            End Select

            If f = 1 Then
                cs = ck & plusminus2
            Else
                cs = "#" & ck & plusminus2 & "/" & f.ToString & "#"
            End If

            ' With the example values the problem reads "#2x+1/3#=#x-3/2#".
            monst(tw) = xk & "=" & cs

            ' Both sides are multiplied by k, which Smallbai builds from e and f. The rows print
            ' a·k/e, b·k/f, d·k/f and c·k/e.
            k = Smallbai(e, f)

            '値を入れる
            If a * k / e > 1 Or a * k / e < -1 Then
                xk = (a * k / e).ToString
            ElseIf a * k / e = -1 Then
                xk = "-"
            ElseIf a * k / e = 1 Then
                xk = ""
            End If
            If b * k / f < -1 Then
                cs = "+" & Math.Abs(b * k / f).ToString
            ElseIf b * k / f = -1 Then
                cs = "+"
            ElseIf b * k / f = 1 Then
                cs = "-"
            ElseIf b * k / f > 1 Then
                cs = "-" & Math.Abs(b * k / f).ToString
            End If
            plusminus2 = (d * k / f).ToString

            ' c·k/e gets the opposite sign because c moves to the right side, while d·k/f keeps
            ' its own sign.
            If c * k / e < 0 Then
                plusminus1 = "+" & Math.Abs(c * k / e).ToString
            Else
                plusminus1 = "-" & Math.Abs(c * k / e).ToString
            End If

            ' The first step row has the form (ak/e)u - (bk/f)u = dk/f - ck/e.
            stkota(tw) = xk & dk & cs & dk & "=" & plusminus2 & plusminus1

            '途中式
            '-----------------------


            Select Case a * k / e - b * k / f
                Case Is < -1
                    xk = (a * k / e - b * k / f).ToString
                Case -1
                    xk = "-"
                Case 1
                    xk = ""
                Case Is > 1
                    xk = (a * k / e - b * k / f).ToString
            End Select
            ' The collected constant is d·k/f - c·k/e, printed with its own sign.
            cs = (d * k / f - c * k / e).ToString
            stkota(tw + 10) = xk & dk & "=" & cs

            ' The third row holds the answer only when it differs from the collected form.
            If stkota(tw + 10) = mkota(tw) Then
                stkota(tw + 20) = ""
            Else
                stkota(tw + 20) = mkota(tw)
            End If
        Next tw

        ' The title and rows are passed with the same positions as in the other three methods.
        Gyou2(0, 0, monst(0), 15)
        For Tateten = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (Tateten - 1) + 55, "(" & Tateten.ToString & ") " & monst(Tateten), 25)
                Gyou2(470, 55 * (Tateten - 1) + 55, mkota(Tateten), 25)

            Else
                Gyou2(0, 55 * (Tateten - 1) + 55, "(" & Tateten.ToString & ") " & monst(Tateten), 25)
            End If
        Next Tateten
        '出力
        PictureBox1.Image = img
    End Sub
    'END================================================================================================================================
End Class
