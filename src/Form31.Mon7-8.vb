Partial Public Class Form31
    ''' <summary>
    ''' Mon7 builds ten integer arithmetic problems, one fixed form per index, and draws them onto
    ''' the shared image. It fills monst(i) with the problem text and mkota(i) with its value. It
    ''' fills stkota(i), stkota(i+10) and stkota(i+20) with up to three working steps, where an
    ''' empty string means that step is not used. It then writes the heading and all ten lines
    ''' through Gyou2 and shows img in PictureBox1. Every random operand comes from the shared rnd
    ''' generator, so no two runs are alike.
    ''' </summary>
    Public Sub Mon7()
        syoki()
        miti(1) = 1
        ' These scratch values are reused by every case below, and each case assigns the ones it
        ' reads before using them. The only exception is j, which only case 3 sets, through its
        ' divisor loop.
        Dim a, b, c, d, e, f, h, i, j, k, y As Integer
        Dim s1, s2, s5 As String
        Dim s3, s4, u1, u2 As String

        u1 = ""
        u2 = ""

        '消す
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        ' monst(0) holds the heading. Entries 1 to 10 of monst, mkota and stkota are overwritten
        ' on each call, so no problem keeps text from an earlier call.
        monst(0) = "次の計算をしなさい。"
        ' The index decides the form of each problem, so problem 1 is always a product of two
        ' brackets and problem 10 is always the braced expression divided by y. Only the numbers
        ' and signs change from run to run.
        For i = 1 To 10
            Select Case i
                Case 1
                    '(a+b)×(c+d)の形を作る
                    'aを整数で宣言
                    a = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    'bを整数で宣言
                    '文字列に変換
                    u1 = a.ToString
                    ' b is drawn again until |b| differs from |a|. This rules out b = a and b =
                    ' -a, so a+b is never 0 and the first bracket never vanishes.
                    Do
                        b = rnd.Next(2, 10)
                        '負の値の場合
                        If rnd.Next(0, 2) < 1 Then
                            b = -1 * b
                        End If
                        '文字列に変換
                        u2 = b.ToString
                    Loop Until (Math.Abs(a) <> Math.Abs(b))

                    '(c+d)を整数で宣言
                    c = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    s3 = c.ToString
                    ' The same redraw keeps |d| different from |c|, so c+d is never 0 either.
                    Do
                        d = rnd.Next(2, 10)
                        '負の値の場合
                        If rnd.Next(0, 2) < 1 Then
                            d = -1 * d
                        End If
                        s4 = d.ToString
                    Loop Until (Math.Abs(d) <> Math.Abs(c))


                    ' A negative operand is appended straight after the first one because it
                    ' carries its own minus sign. For example, a=3 and b=-5 give "(3-5)×", while
                    ' b=5 gives "(3+5)×".
                    If b < 0 Then
                        monst(i) = "(" & u1 & u2 & ")×"
                    Else
                        monst(i) = "(" & u1 & "+" & u2 & ")×"
                    End If
                    e = a + b

                    If d < 0 Then
                        monst(i) = monst(i) & "(" & s3 & s4 & ")"
                    Else
                        monst(i) = monst(i) & "(" & s3 & "+" & s4 & ")"
                    End If
                    ' The answer is (a+b)×(c+d). For example, a=3, b=-5, c=-4, d=2 gives (-2)×(-2)
                    ' = 4.
                    mkota(i) = e * (c + d).ToString

                    ' u1 and s3 are reused here to hold the bracket sums for the first working
                    ' step. A negative sum is wrapped in parentheses so that the step reads
                    ' "(-2)×(-2)" rather than "-2×-2".
                    If a + b < 0 Then
                        u1 = "(" & (a + b).ToString & ")"
                    Else
                        u1 = (a + b).ToString
                    End If

                    If c + d < 0 Then
                        s3 = "(" & (c + d).ToString & ")"
                    Else
                        s3 = (c + d).ToString
                    End If
                    stkota(i) = u1 & "×" & s3

                    ' This form needs only two steps: the multiplied-out sums, then the answer.
                    ' The third slot is therefore left empty.
                    stkota(i + 10) = mkota(i)

                    stkota(i + 20) = ""

                Case 2
                    '(a+b)×(c+d^2)の形を作る
                    'aを整数で宣言
                    a = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    'bを整数で宣言
                    '文字列に変換
                    u1 = a.ToString
                    Do
                        b = rnd.Next(2, 10)
                        '負の値の場合
                        If rnd.Next(0, 2) < 1 Then
                            b = -1 * b
                        End If
                        '文字列に変換
                        u2 = b.ToString
                    Loop Until (Math.Abs(a) <> Math.Abs(b))

                    '(c+d^2)を整数で宣言
                    c = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    s3 = c.ToString
                    Do
                        d = rnd.Next(2, 10)
                        '負の値の場合
                        If rnd.Next(0, 2) < 1 Then
                            d = -1 * d
                        End If
                        s4 = d.ToString
                    Loop Until (Math.Abs(d) <> Math.Abs(c))


                    ' In this case u1 is overwritten with the whole left bracket and its trailing
                    ' ×, and that string becomes the prefix of monst(i).
                    If b < 0 Then
                        u1 = "(" & u1 & u2 & ")×"
                    Else
                        u1 = "(" & u1 & "+" & u2 & ")×"
                    End If
                    e = a + b

                    ' The ^ mark follows d, and the answer squares only d while keeping its sign
                    ' outside the square. With c=3 and d=-5 the text is "(3-5^)" and the bracket
                    ' evaluates as 3-25 = -22. With a=2 and b=4 the steps become "6×(3-25)", then
                    ' "6×(-22)", then -132.
                    If d < 0 Then
                        monst(i) = u1 & "(" & s3 & s4 & "^)"
                        u1 = (a + b).ToString & "×"
                        mkota(i) = e * (c - d * d).ToString
                        stkota(i) = u1 & "(" & s3 & "-" & (d * d).ToString & ")"
                        If c - d * d < 0 Then
                            stkota(i + 10) = u1 & "(" & (c - d * d).ToString & ")"
                        Else
                            stkota(i + 10) = u1 & (c - d * d).ToString
                        End If
                        stkota(i + 20) = mkota(i)

                    Else
                        monst(i) = u1 & "(" & s3 & "+" & s4 & "^)"
                        ' With d positive, the same steps use c + d². For example, c=-7 and d=2
                        ' give "(-7+4)", then "(-3)", and the negative bracket keeps its
                        ' parentheses in the second step.
                        u1 = (a + b).ToString & "×"
                        mkota(i) = e * (c + d * d).ToString
                        stkota(i) = u1 & "(" & s3 & "+" & (d * d).ToString & ")"

                        If c + d * d < 0 Then
                            stkota(i + 10) = u1 & "(" & (c + d * d).ToString & ")"
                        Else
                            stkota(i + 10) = u1 & (c + d * d).ToString
                        End If
                        stkota(i + 20) = mkota(i)
                    End If

                Case 3
                    '(a+b)÷(c+d)の形を作る
                    'aを整数で宣言
                    a = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    'bを整数で宣言
                    '文字列に変換
                    u1 = a.ToString
                    Do
                        b = rnd.Next(2, 10)
                        '負の値の場合
                        If rnd.Next(0, 2) < 1 Then
                            b = -1 * b
                        End If
                        '文字列に変換
                        u2 = b.ToString
                    Loop Until (Math.Abs(a) <> Math.Abs(b))

                    '(c+d)を整数で宣言
                    c = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    s3 = c.ToString
                    Do
                        d = rnd.Next(2, 10)
                        '負の値の場合
                        If rnd.Next(0, 2) < 1 Then
                            d = -1 * d
                        End If
                        s4 = d.ToString
                    Loop Until (Math.Abs(d) <> Math.Abs(c))


                    ' The quotient form builds its text exactly as case 1 does, with ÷ in place of
                    ' ×. The divisor c+d can never be 0 because of the redraw loop above.
                    If b < 0 Then
                        s1 = "(" & u1 & u2 & ")÷"
                    Else
                        s1 = "(" & u1 & "+" & u2 & ")÷"
                    End If
                    e = a + b

                    If d < 0 Then
                        monst(i) = s1 & "(" & s3 & s4 & ")"
                    Else
                        monst(i) = s1 & "(" & s3 & "+" & s4 & ")"
                    End If
                    ' f and h start as the numerator a+b and the denominator c+d. If the
                    ' denominator is negative, both values are negated so that any sign of the
                    ' result sits on f alone.
                    f = e
                    h = c + d
                    If h < 0 Then
                        f = -1 * f
                        h = -1 * h
                    End If
                    ' j ends as the largest k from 1 to 20 that divides both f and h. Mod on a
                    ' negative f still gives 0 for exact divisors, and both values are at most 17
                    ' in size, so the loop always finds the true greatest common divisor. k=1
                    ' always qualifies, so j is never left unset.
                    For k = 1 To 20
                        If (f Mod k = 0) And (h Mod k = 0) Then
                            j = k
                        End If
                    Next k
                    ' Both divisions are exact because j divides f and h, so CInt only converts
                    ' the type. For example, a=4, b=2, c=-7, d=3 gives f=-6 and h=4 after the sign
                    ' swap, j=2, and a reduced result of -3/2.
                    f = CInt(f / j)
                    h = CInt(h / j)

                    ' A denominator of 1 means the quotient is a whole number, which is written
                    ' plainly. For example, 6÷(-3) becomes f=-6, h=3, j=3 and gives "-2".
                    If h = 1 Then
                        mkota(i) = f.ToString
                    Else
                        If f < 0 Then
                            s2 = "-"

                        Else
                            s2 = ""
                        End If
                        ' A non-integer quotient is written as #numerator/denominator# with any
                        ' minus sign placed in front, the same form Mon8 uses for fractions. The
                        ' -3/2 example becomes "-#3/2#".
                        mkota(i) = s2 & "#" & Math.Abs(f).ToString & "/" & h.ToString & "#"
                    End If

                    If c + d < 0 Then
                        s3 = "(" & (c + d).ToString & ")"
                    Else
                        s3 = (c + d).ToString
                    End If
                    ' The first step shows both sums as integers. Only the divisor needs
                    ' parentheses when negative, because a leading negative dividend reads
                    ' correctly without them.
                    stkota(i) = (a + b).ToString & "÷" & s3

                    stkota(i + 10) = mkota(i)

                    stkota(i + 20) = ""

                Case 4
                    '(a+b)×c+dの形を作る
                    'aを整数で宣言
                    a = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    'bを整数で宣言
                    '文字列に変換
                    u1 = a.ToString
                    Do
                        b = rnd.Next(2, 10)
                        '負の値の場合
                        If rnd.Next(0, 2) < 1 Then
                            b = -1 * b
                        End If
                        '文字列に変換
                        u2 = b.ToString
                    Loop Until (Math.Abs(a) <> Math.Abs(b))

                    '(c+d)を整数で宣言
                    c = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    s3 = c.ToString
                    Do
                        d = rnd.Next(2, 10)
                        '負の値の場合
                        If rnd.Next(0, 2) < 1 Then
                            d = -1 * d
                        End If
                        s4 = d.ToString
                    Loop Until (Math.Abs(d) <> Math.Abs(c))


                    If b < 0 Then
                        s1 = "(" & u1 & u2 & ")×"
                    Else
                        s1 = "(" & u1 & "+" & u2 & ")×"
                    End If
                    ' The form is (a+b)×c+d. For example, a=-6, b=2, c=-3, d=5 gives
                    ' "(-6+2)×(-3)+5" and the steps "-4×(-3)+5", "12+5", then 17.
                    e = a + b
                    ' c follows a × sign, so only a negative c is put in parentheses, in both the
                    ' problem and the first step.
                    If c < 0 Then
                        s1 = s1 & "(" & s3 & ")"
                        stkota(i) = (a + b).ToString & "×(" & s3 & ")"
                    Else
                        s1 = s1 & s3
                        stkota(i) = (a + b).ToString & "×" & s3
                    End If

                    ' d is added last, so a negative d supplies its own minus and a positive d
                    ' gets an explicit "+".
                    If d < 0 Then
                        monst(i) = s1 & s4
                        stkota(i) = stkota(i) & s4
                        stkota(i + 10) = ((a + b) * c).ToString & s4
                    Else
                        monst(i) = s1 & "+" & s4
                        stkota(i) = stkota(i) & "+" & s4
                        stkota(i + 10) = ((a + b) * c).ToString & "+" & s4
                    End If
                    mkota(i) = (e * c + d).ToString
                    stkota(i + 20) = mkota(i)

                Case 5
                    s1 = ""
                    s2 = ""
                    s3 = ""
                    s4 = ""
                    'a^2+b×cの形
                    'aを整数で宣言

                    a = rnd.Next(1, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    ' a is drawn from ±1 to ±9, and 1 is turned into -1. The squared base is
                    ' therefore never a plain 1, but (-1)^ can appear.
                    If a = 1 Then
                        a = -1
                    End If
                    ' A negative base is put in parentheses before the ^ mark so that the sign is
                    ' squared too. For example, a=-3 shows "(-3)^" and gives 9.
                    If a < 0 Then
                        s1 = "(" & a.ToString & ")^"
                    Else
                        s1 = a.ToString & "^"
                    End If
                    'bを整数で宣言
                    b = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    If b < 0 Then
                        s2 = b.ToString
                    Else
                        s2 = "+" & b.ToString
                    End If
                    ' c is redrawn while it equals |b|, which keeps the two factors of the product
                    ' from having the same size. Its sign is chosen only after that.
                    Do
                        c = rnd.Next(2, 10)
                    Loop Until (Math.Abs(b) <> c)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    If c < 0 Then
                        s3 = "(" & c.ToString & ")"
                    Else
                        s3 = c.ToString
                    End If
                    monst(i) = s1 & s2 & "×" & s3
                    mkota(i) = (a * a + b * c).ToString
                    ' The product term carries its own minus when b×c is negative. For example,
                    ' a=-3, b=4, c=-2 gives "(-3)^+4×(-2)", then "9-8", then 1.
                    If b * c < 0 Then
                        stkota(i) = (a * a).ToString & (b * c).ToString
                    Else
                        stkota(i) = (a * a).ToString & "+" & (b * c).ToString
                    End If

                    stkota(i + 10) = mkota(i)

                    stkota(i + 20) = ""

                Case 6
                    s1 = ""
                    s2 = ""
                    s3 = ""
                    s4 = ""
                    'a^2b^2+-cの形
                    'aを整数で宣言

                    a = rnd.Next(1, 6)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    ' As in case 5, a base of 1 becomes -1. Here a only runs from ±1 to ±5, which
                    ' keeps a²b² at most 400.
                    If a = 1 Then
                        a = -1
                    End If
                    If a < 0 Then
                        s1 = "(" & a.ToString & ")^"
                    Else
                        s1 = a.ToString & "^"
                    End If
                    'bを整数で宣言
                    Do
                        ' b is redrawn while it equals |a|, so the two squared bases have
                        ' different sizes before b's sign is chosen.
                        b = rnd.Next(2, 6)
                    Loop Until (Math.Abs(a) <> b)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    If b < 0 Then
                        s2 = "(" & b.ToString & ")^"
                    Else
                        s2 = b.ToString & "^"
                    End If

                    c = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    If c < 0 Then
                        s3 = "(" & c.ToString & ")"
                    Else
                        s3 = c.ToString
                    End If
                    ' A coin toss decides whether c is subtracted or added. A negative c is
                    ' parenthesised, so the result can read "-(-4)".
                    If rnd.Next(0, 2) < 1 Then
                        monst(i) = s1 & "×" & s2 & "-" & s3
                        ' For example, a=2, b=-3, c=-4 with the minus branch gives
                        ' "2^×(-3)^-(-4)". The steps are "4×9-(-4)", then "36-(-4)", then 40.
                        mkota(i) = (a * a * b * b - c).ToString
                        stkota(i) = (a * a).ToString & "×" & (b * b).ToString & "-" & s3
                        stkota(i + 10) = (a * a * b * b).ToString & "-" & s3
                    Else
                        monst(i) = s1 & "×" & s2 & "+" & s3
                        mkota(i) = (a * a * b * b + c).ToString
                        stkota(i) = (a * a).ToString & "×" & (b * b).ToString & "+" & s3
                        stkota(i + 10) = (a * a * b * b).ToString & "+" & s3
                    End If

                    stkota(i + 20) = mkota(i)

                Case 7
                    s1 = ""
                    s2 = ""
                    s3 = ""
                    s4 = ""
                    'a×b+-c^2の形
                    'aを整数で宣言

                    a = rnd.Next(1, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    If a = 1 Then
                        a = -1
                    End If
                    ' a is the leading term, so it is shown without parentheses even when
                    ' negative. b and the squared c are parenthesised when negative.
                    s1 = a.ToString
                    'bを整数で宣言
                    Do
                        b = rnd.Next(2, 10)
                    Loop Until (Math.Abs(a) <> b)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    If b < 0 Then
                        s2 = "(" & b.ToString & ")"
                    Else
                        s2 = b.ToString
                    End If

                    c = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    If c < 0 Then
                        s3 = "(" & c.ToString & ")^"
                    Else
                        s3 = c.ToString & "^"
                    End If
                    ' In both branches the squared term is always positive and is joined with the
                    ' chosen sign. For example, a=-2, b=5, c=-3 with the minus branch gives
                    ' "-2×5-(-3)^", then "-10-9", then -19.
                    If rnd.Next(0, 2) < 1 Then
                        monst(i) = s1 & "×" & s2 & "-" & s3
                        mkota(i) = (a * b - c * c).ToString
                        stkota(i) = (a * b).ToString & "-" & (c * c).ToString
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""
                    Else
                        monst(i) = s1 & "×" & s2 & "+" & s3
                        mkota(i) = (a * b + c * c).ToString
                        stkota(i) = (a * b).ToString & "+" & (c * c).ToString
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""
                    End If

                Case 8
                    s1 = ""
                    s2 = ""
                    s3 = ""
                    s4 = ""
                    'a*bb-c^2
                    'aを整数で宣言

                    a = rnd.Next(1, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    If a = 1 Then
                        a = -1
                    End If
                    s1 = a.ToString

                    'bを整数で宣言
                    Do
                        b = rnd.Next(2, 10)
                    Loop Until (Math.Abs(a) <> b)
                    ' d is fixed as a×b before b's sign is chosen, so d÷b is always exactly a or
                    ' -a. For example, a=-4 and b=3 give d=-12. If b then becomes -3, the problem
                    ' shows "(-12)÷(-3)" and the quotient is 4.
                    d = a * b
                    If d < 0 Then
                        s4 = "(" & d.ToString & ")"
                    Else
                        s4 = d.ToString
                    End If

                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    If b < 0 Then
                        s2 = "(" & b.ToString & ")"
                    Else
                        s2 = b.ToString
                    End If

                    c = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    If c < 0 Then
                        s3 = "(" & c.ToString & ")^"
                    Else
                        s3 = c.ToString & "^"
                    End If

                    If rnd.Next(0, 2) < 1 Then
                        monst(i) = s4 & "÷" & s2 & "-" & s3
                        ' The / operator yields a Double, but because the division is exact its
                        ' text is a plain integer. For example, c=2 in the minus branch gives
                        ' "4-4", then 0.
                        mkota(i) = (d / b - (c * c)).ToString
                        stkota(i) = (d / b).ToString & "-" & (c * c).ToString
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""

                    Else
                        monst(i) = s4 & "÷" & s2 & "+" & s3
                        mkota(i) = (d / b + (c * c)).ToString
                        stkota(i) = (d / b).ToString & "+" & (c * c).ToString
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""

                    End If

                Case 9
                    s1 = ""
                    s2 = ""
                    s3 = ""
                    s4 = ""
                    'ab-(cx)/d
                    'aを整数で宣言
                    a = rnd.Next(1, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    If a = 1 Then
                        a = -1
                    End If
                    s1 = a.ToString

                    'bを整数で宣言
                    Do
                        b = rnd.Next(2, 10)
                    Loop Until (Math.Abs(a) <> b)

                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    If b < 0 Then
                        s2 = "(" & b.ToString & ")"
                    Else
                        s2 = b.ToString
                    End If
                    f = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        f = -1 * f
                    End If
                    c = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    If c < 0 Then
                        s3 = "(" & c.ToString & ")"
                    Else
                        s3 = c.ToString
                    End If
                    ' d is built as c×f, so d÷c is exactly the hidden factor f and the quotient is
                    ' always an integer.
                    d = c * f
                    If d < 0 Then
                        s4 = "(" & d.ToString & ")"
                    Else
                        s4 = d.ToString
                    End If
                    If rnd.Next(0, 2) < 1 Then
                        monst(i) = s1 & "×" & s2 & "-" & s4 & "÷" & s3
                        mkota(i) = ((a * b) - (d / c)).ToString

                        ' The first step writes the product and then the signed quotient. In the
                        ' minus branch the quotient is negated before its sign is tested. For
                        ' example, a=3, b=-4, f=-5, c=2 gives d=-10 and "3×(-4)-(-10)÷2", then
                        ' "-12+5", then -7.
                        If (-1 * (d / c)) < 0 Then

                            stkota(i) = (a * b).ToString & (-1 * (d / c)).ToString
                        Else
                            stkota(i) = (a * b).ToString & "+" & (-1 * (d / c)).ToString
                        End If

                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""
                    Else
                        monst(i) = s1 & "×" & s2 & "+" & s4 & "÷" & s3
                        mkota(i) = ((a * b) + (d / c)).ToString
                        If d / c < 0 Then

                            stkota(i) = (a * b).ToString & (d / c).ToString
                        Else
                            stkota(i) = (a * b).ToString & "+" & (d / c).ToString
                        End If

                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""
                    End If

                ' This form is the braced expression divided by y. y is the final divisor, and a,
                ' b and c are built from multiples of it, so the division always comes out even.
                Case 10
                    'A-(B-C)*Dの形
                    s1 = ""
                    s2 = ""
                    s3 = ""
                    s4 = ""

                    'yは仮の文字
                    y = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        y = -1 * y
                    End If
                    If y < 0 Then
                        s4 = "(" & y.ToString & ")"
                    Else
                        s4 = y.ToString
                    End If

                    'a (分子)を整数で宣言
                    a = y * rnd.Next(1, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    s1 = a.ToString

                    'bを整数で宣言
                    b = Math.Abs(y * rnd.Next(1, 10))
                    ' b and c are positive multiples of |y| and are redrawn until they differ, so
                    ' (b-c) is never 0 and is itself a multiple of y.
                    Do
                        c = Math.Abs(y * rnd.Next(1, 10))
                    Loop Until (b <> c)
                    s2 = b.ToString
                    s3 = c.ToString

                    'dを整数で宣言
                    d = rnd.Next(2, 10)
                    '負の値の場合
                    If rnd.Next(0, 2) < 1 Then
                        d = -1 * d
                    End If
                    If d < 0 Then
                        s5 = "(" & d.ToString & ")"
                    Else
                        s5 = d.ToString
                    End If

                    ' A random choice picks one of three layouts of the same kind of expression.
                    ' Layouts 0 and 1 both mean a-(b-c)×d. Layout 2 means (b-c)×d+a.
                    Select Case rnd.Next(0, 3)
                        Case 0
                            monst(i) = "{" & s1 & "-(" & s2 & "-" & s3 & ")×" & s5 & "}÷" & s4
                            ' a and (b-c) are both multiples of y, so the braced value divides
                            ' evenly. For example, y=3, a=-6, b=9, c=3, d=2 gives {-6-(9-3)×2}÷3,
                            ' then "(-6-12)÷3", then -6.
                            mkota(i) = ((a - (b - c) * d) / y).ToString
                            If -1 * (b - c) * d < 0 Then
                                stkota(i + 10) = "(" & s1 & (-1 * (b - c) * d).ToString & ")÷" & s4
                                stkota(i + 20) = mkota(i)
                            Else
                                stkota(i + 10) = "(" & s1 & "+" & (-1 * (b - c) * d).ToString & ")÷" & s4
                                stkota(i + 20) = mkota(i)
                            End If
                        Case 1
                            monst(i) = "{" & s1 & "-" & s5 & "×(" & s2 & "-" & s3 & ")}÷" & s4
                            mkota(i) = ((a - (b - c) * d) / y).ToString
                            If -1 * (b - c) * d < 0 Then
                                stkota(i + 10) = "(" & s1 & (-1 * (b - c) * d).ToString & ")÷" & s4
                                stkota(i + 20) = mkota(i)
                            Else
                                stkota(i + 10) = "(" & s1 & "+" & (-1 * (b - c) * d).ToString & ")÷" & s4
                                stkota(i + 20) = mkota(i)
                            End If
                        Case 2
                            ' Here a comes last inside the braces, so a negative a supplies its
                            ' own minus, and the step shows (b-c)×d followed by a.
                            If a < 0 Then
                                monst(i) = "{" & s5 & "×(" & s2 & "-" & s3 & ")" & s1 & "}÷" & s4
                                mkota(i) = (((b - c) * d + a) / y).ToString
                                stkota(i + 10) = "(" & ((b - c) * d).ToString & a.ToString & ")÷" & s4
                                stkota(i + 20) = mkota(i)
                            Else
                                monst(i) = "{" & s5 & "×(" & s2 & "-" & s3 & ")+" & s1 & "}÷" & s4
                                mkota(i) = (((b - c) * d + a) / y).ToString
                                stkota(i + 10) = "(" & ((b - c) * d).ToString & "+" & a.ToString & ")÷" & s4
                                stkota(i + 20) = mkota(i)
                            End If
                    End Select

            End Select
        Next i

        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            ' When RadioButton5 is checked, each line also shows "=" and the answer. Otherwise
            ' only the problem is drawn.
            If RadioButton5.Checked Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i) & "=" & mkota(i), 20)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 20)
            End If

        Next
        ' The image is assigned only after all eleven lines are drawn onto it.
        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Mon8 builds ten problems that multiply a letter term by a number, then draws them the same
    ''' way Mon7 does. Each problem gets its own randomly chosen letter part. Problems 1 to 3 use
    ''' whole-number multipliers, 4 to 6 use one-decimal multipliers, and 7 to 10 use reduced
    ''' fractions. Only stkota(i) is filled, and it holds the answer.
    ''' </summary>
    Public Sub Mon8()
        syoki()
        miti(1) = 1

        '消す
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        monst(0) = "次の計算をしなさい。"
        Dim a, b, c, d, e, f, h As Integer
        Dim key1 As String = ""
        Dim s3 As String = ""
        Dim s4 As String = ""
        Dim nn As String

        For i = 1 To 10
            ' The letter part is chosen again for every problem. "x" has six chances in ten, while
            ' "a", "b", "xy" and "x^" each have one.
            Select Case rnd.Next(0, 10)
                Case 0 To 5
                    '文字は１つの場合
                    key1 = "x"
                Case 6
                    '文字は１つの場合
                    key1 = "a"
                Case 7
                    '文字は１つの場合
                    key1 = "b"
                Case 8
                    '文字は２つの場合
                    key1 = "xy"
                Case 9
                    '文字は２つの場合
                    key1 = "x^"
            End Select

            Select Case i
                Case 1 To 3
                    'ax*b
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    Else
                        a = a
                    End If
                    ' The coefficient a is never 0. ±1 is shown as the bare letter, or with a
                    ' minus in parentheses, and any other negative term is parenthesised because
                    ' it follows nothing but is multiplied. For example, a=-1 gives "(-x)" and
                    ' a=-4 gives "(-4x)".
                    Select Case a
                        Case Is < -1
                            s3 = "(" & a.ToString & key1 & ")"
                        Case -1
                            s3 = "(-" & key1 & ")"
                        Case 1
                            s3 = "" & key1 & ""
                        Case Is > 1
                            s3 = a.ToString & key1
                    End Select

                    b = rnd.Next(1, 9)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    Else
                        b = b
                    End If
                    ' b runs from ±1 to ±8, and +1 becomes -1, so the multiplier is never a plain
                    ' 1.
                    If b = 1 Then
                        b = -1
                    End If
                    If b < 0 Then
                        s4 = "(" & b.ToString & ")"
                    Else
                        s4 = b.ToString
                    End If


                    monst(i) = s3 & "×" & s4
                    ' Since a and b are nonzero, c is never 0. A product of ±1 drops the digit.
                    ' For example, a=-3 and b=4 give "(-3x)×4" with answer "-12x", and a=1 with
                    ' b=-1 gives "-x".
                    c = a * b
                    Select Case c
                        Case Is < -1
                            mkota(i) = c.ToString & key1
                        Case -1
                            mkota(i) = "" & "-" & key1 & ""
                        Case 0
                            mkota(i) = "0"
                        Case 1
                            mkota(i) = key1
                        Case Is > 1
                            mkota(i) = c.ToString & key1
                    End Select
                Case 4 To 6
                    'a/bf*g
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    Else
                        a = a
                    End If

                    Select Case a
                        Case Is < -1
                            s3 = "(" & a.ToString & key1 & ")"
                        Case -1
                            s3 = "(-" & key1 & ")"
                        Case 1
                            s3 = "" & key1 & ""
                        Case Is > 1
                            s3 = a.ToString & key1
                    End Select

                    b = rnd.Next(1, 9)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    Else
                        b = b
                    End If
                    If b = 1 Then
                        b = -1
                    End If
                    If b < 0 Then
                        ' The multiplier is b tenths, so for example b=-3 shows "(-0.3)".
                        s4 = "(" & (b / 10).ToString & ")"
                    Else
                        s4 = (b / 10).ToString
                    End If

                    monst(i) = s3 & "×" & s4
                    c = a * b
                    ' c counts tenths of the coefficient, so ±10 means a coefficient of ±1 and the
                    ' digit is dropped. For example, a=5 and b=2 give 0.2×5x, and the answer is
                    ' "x". a=-4 and b=3 give "-1.2x".
                    Select Case c
                        Case Is < -10
                            mkota(i) = (c / 10).ToString & key1
                        Case -10
                            mkota(i) = "" & "-" & key1 & ""
                        Case -9 To -1
                            mkota(i) = (c / 10).ToString & key1
                        Case 0
                            mkota(i) = "0"
                        Case 1 To 9
                            mkota(i) = (c / 10).ToString & key1
                        Case 10
                            mkota(i) = key1
                        Case Is > 10
                            mkota(i) = (c / 10).ToString & key1
                    End Select

                Case 7 To 10
                    'a/b(f/g)+h
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    Else
                        a = a
                    End If

                    Select Case a
                        Case Is < -1
                            s3 = "(" & a.ToString & key1 & ")"
                        Case -1
                            s3 = "(-" & key1 & ")"
                        Case 1
                            s3 = "" & key1 & ""
                        Case Is > 1
                            s3 = a.ToString & key1
                    End Select

                    ' The multiplier b/d is reduced by its greatest common divisor and drawn again
                    ' whenever the reduced denominator is 1. This keeps the multiplier a true
                    ' fraction. For example, -4/6 reduces to -2/3 and is kept, while 6/3 reduces
                    ' to 2/1 and is redrawn.
                    Do
                        b = rnd.Next(1, 10)
                        If rnd.Next(0, 2) < 1 Then
                            b = -1 * b
                        Else
                            b = b
                        End If
                        d = rnd.Next(1, 10)

                        e = b
                        f = d
                        h = 1 'xがx=1て事
                        ' b is at most 9 in size and d is at most 9, so searching k up to 20
                        ' always finds their greatest common divisor. h starts at 1 in case no
                        ' larger k divides both.
                        For k = 1 To 20
                            If (e Mod k = 0) And (f Mod k = 0) Then
                                h = k
                            End If
                        Next k

                        e = CInt(e / h)
                        f = CInt(f / h)

                    Loop Until (f <> 1)

                    ' b and d now hold the reduced fraction, which the answer below is built from.
                    b = e
                    d = f

                    If f = 1 Then

                        If e < 0 Then
                            s4 = "(" & e.ToString & ")"
                        Else
                            s4 = e.ToString
                        End If
                    Else
                        ' A negative fraction puts its minus in front and is wrapped in extra
                        ' marker characters around the #numerator/denominator# form. A positive
                        ' one is the plain form.
                        If e < 0 Then
                            nn = "-"
                            s4 = "Í" & nn & "#" & Math.Abs(e).ToString & "/" & f.ToString & "#Ì"
                        Else
                            s4 = "#" & Math.Abs(e).ToString & "/" & f.ToString & "#"
                        End If
                    End If
                    monst(i) = s3 & "×" & s4
                    ' The answer's coefficient is a×b over d, reduced the same way. a×b can reach
                    ' 81 in size, but d is at most 9, so the divisor search up to 20 still finds
                    ' the greatest common divisor.
                    e = a * b
                    f = d
                    h = 1 'xがx=1て事
                    For k = 1 To 20
                        If (e Mod k = 0) And (f Mod k = 0) Then
                            h = k
                        End If
                    Next k

                    e = CInt(e / h)
                    f = CInt(f / h)

                    ' A reduced denominator of 1 gives a whole coefficient. For example,
                    ' 3x×(-#2/3#) gives -6/3, which reduces to "-2x", and -x×(-#1/3#)... gives
                    ' 1/3, which is written as a fraction.
                    If f = 1 Then
                        Select Case e
                            Case Is < -1
                                mkota(i) = e.ToString & key1
                            Case -1
                                mkota(i) = "" & "-" & key1 & ""
                            Case 0
                                mkota(i) = "0"
                            Case 1
                                mkota(i) = key1
                            Case Is > 0
                                mkota(i) = e.ToString & key1
                        End Select
                    Else
                        ' A fractional coefficient is written with its sign in front and the
                        ' letter after it. For example, 2x×(-#2/3#) gives -4/3, written "-#4/3#x".
                        If e < 0 Then
                            nn = "-"
                        Else
                            nn = ""
                        End If
                        mkota(i) = nn & "#" & Math.Abs(e).ToString & "/" & f.ToString & "#" & key1
                        If e = 0 Then
                            mkota(i) = "0"
                        End If
                    End If

            End Select
            ' Only the final answer is recorded as a working step, so the second and third step
            ' slots are left empty.
            stkota(i) = mkota(i)
            stkota(i + 10) = ""
            stkota(i + 20) = ""
        Next i


        '最初の一行
        Gyou2(0, 0, monst(0), 15)
        ' Drawing works as in Mon7: line i is drawn 55×i down, with "=" and the answer appended
        ' only when RadioButton5 is checked.
        For i = 1 To 10
            If RadioButton5.Checked Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i) & "=" & mkota(i), 20)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 20)
            End If

        Next
        PictureBox1.Image = img
    End Sub
End Class
