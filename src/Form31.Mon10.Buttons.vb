' Builds ten random exercises that expand a number times a bracketed linear expression, draws them
' on the shared bitmap and passes them to other forms. Mon10 fills monst with the question text,
' mkota with the expanded answer and stkota with hint and answer slots. It then renders the lines
' with Gyou2 onto img through g; fractions are written as "#num/den#" throughout. The Button10,
' 20, 21, 13 and 14 handlers copy those arrays into mondai, monkotas, moniti and monstkota before
' opening another form, so a set must be generated first. The remaining handlers dispatch to
' sibling generators, redraw with answers, or restrict and check the 1–10 text-box inputs.
Partial Public Class Form31
    ''' <summary>
    ''' Each item i has its own shape: 1–2 are c(ax+b), 3–4 are (ax+b)×c, 5–6 are (ax+b) times a
    ''' non-integer fraction, 7–8 are that fraction times (ax+b), and 9–10 combine an integer with a
    ''' bracket of fractional coefficients chosen so the products come out whole. monst(i) gets the
    ''' question and mkota(i) the expanded result. stkota(i), stkota(i+10) and stkota(i+20) get the
    ''' hint, the result and a blank, except for item 9, which lays those slots out differently.
    ''' </summary>
    Public Sub Mon10()
        syoki()
        miti(1) = 1
        ' Clears the 600×610 area that holds the title at y=0 and the ten rows drawn below it.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        Dim i, j As Integer
        Dim m, n, a, b, c, d, f, n1, c1, e As Integer
        Dim l, l1, l2, p, q, r, s, t, u1, u4, w As String

        ' Index 0 holds the instruction line drawn at the top; problems use indices 1 to 10.
        monst(0) = "次の計算をしなさい。"
        l2 = ""
        l1 = ""
        For i = 1 To 10
            ' Next(0,10) returns 0–9, so "x" is picked six times in ten and each other variable
            ' text one time in ten; l2 is appended after every coefficient built below.
            Select Case rnd.Next(0, 10) '文字を設定
                Case 0, 1, 2, 3, 4, 5
                    l2 = "x"
                Case 6
                    l2 = "a"
                Case 7
                    l2 = "b"
                Case 8
                    l2 = "xy"
                Case 9
                    l2 = "x^"
            End Select

            Select Case i
                Case 1, 2
                    miti(10) = 10
                    a = rnd.Next(1, 10) '数字を設定
                    ' Next(0,2) is 0 or 1, so the value is negated half the time, giving a in
                    ' -9..-1 or 1..9 and never 0.
                    If rnd.Next(0, 2) < 1 Then a = -1 * a
                    ' l1 is the term as written inside the bracket and s is the same term in the
                    ' hint, parenthesized when negative; a coefficient of ±1 is shown as the bare
                    ' variable or a minus sign before it.
                    Select Case a
                        Case Is < -1
                            l1 = a.ToString + l2
                            s = "(" & a.ToString & l2 & ")"
                        Case -1
                            l1 = "-" + l2
                            s = "(-" & l2 & ")"
                        Case 1
                            l1 = l2
                            s = l2
                        Case Is > 1
                            l1 = a.ToString + l2
                            s = a.ToString + l2
                    End Select

                    c = rnd.Next(1, 10) '数字を設定
                    If rnd.Next(0, 2) < 1 Then c = -1 * c
                    ' Turning 1 into -1 keeps a multiplier of 1 out of the question, so c lies in
                    ' -9..-1 or 2..9.
                    If c = 1 Then c = -1
                    ' q is the multiplier printed before the bracket, a bare "-" when c is -1,
                    ' while t is the same value parenthesized when negative so it can stand as a
                    ' hint factor.
                    q = c.ToString
                    t = c.ToString
                    If c < 0 Then t = "(" & c.ToString & ")" 'カッコを設定
                    If c = -1 Then
                        q = "-"
                        t = "(-1)"
                    End If

                    b = rnd.Next(1, 10) '数字を設定
                    If rnd.Next(0, 2) < 1 Then b = -1 * b
                    ' The constant is handled the same way, so b is never +1.
                    If b = 1 Then b = -1
                    ' u1 is the hint's second product: the sign of b, then t, then |b|, so c=-2
                    ' and b=4 give "+(-2)×4".
                    If b < 0 Then
                        p = b.ToString
                        u1 = "-" & t & "×" & Math.Abs(b).ToString
                    Else
                        p = "+" & b.ToString
                        u1 = "+" & t & "×" & Math.Abs(b).ToString
                    End If

                    ' With a=3, c=-2, b=4 and "x", the hint is "(-2)×3x+(-2)×4" and the question
                    ' is "-2(3x+4)".
                    stkota(i) = t & "×" & s & u1 'ヒントの式に設定
                    monst(i) = q & "(" & l1 & p & ")" '問題の式を設定


                    ' The constant c·b always gets an explicit sign so it can follow the variable
                    ' term directly; for the example above r is "-8".
                    j = c * b
                    If j < 0 Then r = j.ToString ':符号を付ける
                    If j >= 0 Then r = "+" + j.ToString

                    ' The answer is coefficient c·a, then the variable, then r, e.g. "-6x-8"; the
                    ' next two lines rewrite a coefficient of ±1 as the bare variable or its
                    ' negation.
                    mkota(i) = (c * a).ToString & l2 & r

                    If c * a = 1 Then mkota(i) = l2 & r
                    If c * a = -1 Then mkota(i) = "-" & l2 & r

                    ' For this item type slot i+10 repeats the answer and slot i+20 stays blank.
                    stkota(i + 10) = mkota(i) '完成の式を設定
                    stkota(i + 20) = ""

                ' Same ranges as items 1–2, but the multiplier follows the bracket, so c=-1 is
                ' printed "(-1)" rather than as a bare minus.
                Case 3, 4
                    miti(10) = 10
                    a = rnd.Next(1, 10) '数字を設定
                    If rnd.Next(0, 2) < 1 Then a = -1 * a
                    Select Case a
                        Case Is < -1
                            l1 = a.ToString + l2
                        Case -1
                            l1 = "-" + l2
                        Case 1
                            l1 = l2
                        Case Is > 1
                            l1 = a.ToString + l2
                    End Select

                    c = rnd.Next(1, 10) '数字を設定
                    If rnd.Next(0, 2) < 1 Then c = -1 * c
                    If c = 1 Then c = -1
                    If c < 0 Then
                        q = "(" & c.ToString & ")" 'カッコを設定
                    Else
                        q = c.ToString
                    End If

                    b = rnd.Next(1, 10) '数字を設定
                    If rnd.Next(0, 2) < 1 Then b = -1 * b
                    If b = 1 Then b = -1
                    If b < 0 Then
                        p = b.ToString
                    Else
                        p = "+" & b.ToString
                    End If

                    ' Example: a=3, b=-5, c=-2 give the question "(3x-5)×(-2)", the hint
                    ' "3x×(-2)-5×(-2)" and the answer "-6x+10".
                    stkota(i) = l1 & "×" & q & p & "×" & q 'ヒントの式に設定
                    monst(i) = "(" & l1 & p & ")×" & q '問題の式を設定

                    j = c * b
                    If j < 0 Then r = j.ToString ':符号を付ける
                    If j >= 0 Then r = "+" + j.ToString

                    mkota(i) = (c * a).ToString & l2 & r '完成の式を設定
                    If c * a = 1 Then mkota(i) = l2 & r
                    If c * a = -1 Then mkota(i) = "-" & l2 & r

                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""

                ' Items 5–6 multiply the bracket by a fraction c/d, and both answer coefficients
                ' are reduced fractions or integers.
                Case 5, 6
                    miti(10) = 10
                    a = rnd.Next(1, 10) '数字を設定

                    If rnd.Next(0, 2) < 1 Then a = -1 * a
                    Select Case a
                        Case Is < -1
                            l1 = a.ToString + l2
                        Case -1
                            l1 = "-" + l2
                        Case 1
                            l1 = l2
                        Case Is > 1
                            l1 = a.ToString + l2
                    End Select

                    b = rnd.Next(1, 10) '数字を設定
                    If rnd.Next(0, 2) < 1 Then b = -1 * b
                    If b = 1 Then b = -1
                    If b < 0 Then
                        p = b.ToString
                    Else
                        p = "+" & b.ToString
                    End If

                    ' Draws c in ±1..9 and d in 1..10, divides both by their largest common
                    ' divisor, and retries while the reduced denominator is 1. The multiplier is
                    ' therefore a non-integer fraction in lowest terms: 6/4 becomes 3/2, while 4/2
                    ' is rejected.
                    Do
                        c = rnd.Next(1, 10) '数字を設定
                        If rnd.Next(0, 2) < 1 Then c = -1 * c
                        d = rnd.Next(1, 11)

                        m = c
                        n = d

                        c1 = 1
                        ' Mod returns 0 for a divisor of a negative m as well, so the sign does
                        ' not disturb the search; n1=1 always divides both values, so c1 is at
                        ' least 1.
                        For n1 = 1 To 20
                            If m Mod n1 = 0 And n Mod n1 = 0 Then
                                c1 = n1
                            End If
                        Next
                        ' The division is exact because c1 divides both values; "/" yields a
                        ' Double that is converted back to Integer on assignment.
                        m = m / c1
                        n = n / c1
                    Loop While n = 1

                    c = m
                    d = n

                    If m < 0 Then
                        ' A negative fraction is written as a minus sign and "#num/den#", enclosed
                        ' by the Í…Ì pair that this routine uses where the integer branches use
                        ' parentheses; a positive fraction stays bare.
                        q = "Í-#" & Math.Abs(m).ToString & "/" & n.ToString & "#Ì" '式を設定
                    Else
                        q = "#" & Math.Abs(m).ToString & "/" & n.ToString & "#"
                    End If

                    '命題の設定
                    monst(i) = "(" & l1 & p & ")×" & q

                    ' Variable coefficient is a·c/d reduced. d is at least 1, so the sign flip
                    ' below is not taken here. Example: a=2 and 3/4 give 6/4, which reduces to 3/2
                    ' and is written "#3/2#x".
                    m = a * c
                    n = d
                    If n < 0 Then
                        m = -1 * m
                        n = -1 * n
                    End If

                    c1 = 1
                    ' The common divisor can be no larger than the denominator, which is at most
                    ' 10 here, so searching up to 100 always reaches it.
                    For n1 = 1 To 100
                        If m Mod n1 = 0 And n Mod n1 = 0 Then
                            c1 = n1  '最大公約数を出す
                        End If
                    Next
                    m = m / c1
                    n = n / c1

                    ' A reduced denominator of 1 means an integer coefficient, formatted like the
                    ' integer items; otherwise the fraction form is used, with a leading minus
                    ' when negative.
                    If n = 1 Then
                        Select Case m
                            Case Is < -1
                                mkota(i) = m.ToString + l2
                            Case -1
                                mkota(i) = "-" + l2
                            Case 0
                                mkota(i) = ""
                            Case 1
                                mkota(i) = l2
                            Case Is > 0
                                mkota(i) = m.ToString & l2
                        End Select
                    Else
                        If m < 0 Then
                            w = "-"
                        Else
                            w = ""
                        End If
                        mkota(i) = w & "#" & Math.Abs(m).ToString & "/" & n.ToString & "#" & l2
                        If m = 0 Then
                            mkota(i) = ""
                        End If
                    End If

                    ' The constant b·c/d is reduced the same way and appended with an explicit
                    ' sign. With b=3 and 3/4 it is "+#9/4#", making the full answer
                    ' "#3/2#x+#9/4#".
                    m = b * c
                    n = d
                    If n < 0 Then
                        m = -1 * m
                        n = -1 * n
                    End If

                    c1 = 1
                    For n1 = 1 To 100
                        If m Mod n1 = 0 And n Mod n1 = 0 Then
                            c1 = n1 '最大公約数を出す
                        End If
                    Next
                    m = m / c1
                    n = n / c1

                    If n = 1 Then
                        If m < 0 Then
                            mkota(i) = mkota(i) & m.ToString
                        Else
                            mkota(i) = mkota(i) & "+" & m.ToString
                        End If
                    Else
                        If m < 0 Then
                            w = "-"
                        Else
                            w = "+"
                        End If
                        mkota(i) = mkota(i) & w & "#" & Math.Abs(m).ToString & "/" & n.ToString & "#"
                        If mkota(i) = "" Then
                            mkota(i) = "0"
                        End If
                    End If

                    ' Hint distributes the fraction over both bracket terms, e.g.
                    ' "2x×#3/4#+3×#3/4#".
                    stkota(i) = l1 & "×" & q & p & "×" & q
                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""

                ' Uses the same fraction draw as items 5–6, but the fraction leads, as in
                ' "-#1/2#(4x-6)"; t is q with an added "+" when positive, so it can follow the
                ' first hint product.
                Case 7, 8
                    miti(10) = 10
                    a = rnd.Next(1, 10) '数字を設定
                    If rnd.Next(0, 2) < 1 Then a = -1 * a
                    Select Case a
                        Case Is < -1
                            l1 = a.ToString + l2
                            s = "(" & a.ToString & l2 & ")"
                        Case -1
                            l1 = "-" + l2
                            s = "(-" & l2 & ")"
                        Case 1
                            l1 = l2
                            s = l1
                        Case Is > 1
                            l1 = a.ToString + l2
                            s = l1
                    End Select

                    Do
                        c = rnd.Next(1, 10) '数字を設定
                        If rnd.Next(0, 2) < 1 Then c = -1 * c
                        d = rnd.Next(1, 11)

                        m = c
                        n = d

                        c1 = 1
                        For n1 = 1 To 20
                            If m Mod n1 = 0 And n Mod n1 = 0 Then
                                c1 = n1 '最大公約数を出す
                            End If
                        Next
                        m = m / c1
                        n = n / c1
                    Loop While n = 1

                    c = m
                    d = n

                    If m < 0 Then
                        q = "-#" & Math.Abs(m).ToString & "/" & n.ToString & "#"
                        t = q
                    Else
                        q = "#" & Math.Abs(m).ToString & "/" & n.ToString & "#"
                        t = "+" & q
                    End If


                    b = rnd.Next(1, 10) '数字を設定
                    If rnd.Next(0, 2) < 1 Then b = -1 * b
                    If b = 1 Then b = -1
                    ' p is the signed constant inside the bracket; u1 is b as the hint's second
                    ' factor, parenthesized when negative.
                    If b < 0 Then
                        p = b.ToString
                        u1 = "(" & b.ToString & ")"
                    Else
                        p = "+" & b.ToString
                        u1 = b.ToString
                    End If

                    monst(i) = q & "(" & l1 & p & ")"

                    ' Example: a=4, b=-6 and -1/2 give a·c/d = -4/2, which reduces to -2, and
                    ' b·c/d = 6/2, which reduces to 3, so the answer is "-2x+3".
                    m = a * c
                    n = d

                    If n < 0 Then
                        m = -1 * m
                        n = -1 * n
                    End If


                    c1 = 1
                    For n1 = 1 To 100
                        If m Mod n1 = 0 And n Mod n1 = 0 Then
                            c1 = n1 '最大公約数を出す
                        End If
                    Next
                    m = m / c1
                    n = n / c1

                    If n = 1 Then
                        Select Case m
                            Case Is < -1
                                mkota(i) = m.ToString + l2
                            Case -1
                                mkota(i) = "-" + l2
                            Case 0
                                mkota(i) = ""
                            Case 1
                                mkota(i) = l2
                            Case Is > 0
                                mkota(i) = m.ToString & l2
                        End Select
                    Else
                        If m < 0 Then
                            w = "-"
                        Else
                            w = ""
                        End If
                        mkota(i) = w & "#" & Math.Abs(m).ToString & "/" & n.ToString & "#" & l2
                        If m = 0 Then
                            mkota(i) = ""
                        End If
                    End If



                    m = b * c
                    n = d
                    If n < 0 Then
                        m = -1 * m
                        n = -1 * n
                    End If

                    c1 = 1
                    For n1 = 1 To 100
                        If m Mod n1 = 0 And n Mod n1 = 0 Then
                            c1 = n1 '最大公約数を出す
                        End If
                    Next
                    m = m / c1
                    n = n / c1

                    If n = 1 Then
                        If m < 0 Then
                            mkota(i) = mkota(i) & m.ToString
                        Else
                            mkota(i) = mkota(i) & "+" & m.ToString
                        End If
                    Else
                        If m < 0 Then
                            w = "-"
                        Else
                            w = "+"
                        End If
                        mkota(i) = mkota(i) & w & "#" & Math.Abs(m).ToString & "/" & n.ToString & "#"
                        If mkota(i) = "" Then
                            mkota(i) = "0"
                        End If
                    End If

                    ' For those values the hint reads "-#1/2#×4x-#1/2#×(-6)".
                    stkota(i) = q & "×" & s & t & "×" & u1
                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""

                ' Item 9 is (a/f·x + b/e)×c, with c = ±f·e so that both products divide out to
                ' integers.
                Case 9
                    miti(10) = 10
                    ' a in ±1..12 over f in 1..12 is reduced; a divisor search up to 20 covers
                    ' values up to 12. The reduced a and f then replace the originals, because c
                    ' and the answer are built from them.
                    a = rnd.Next(1, 13) '数字を設定
                    If rnd.Next(0, 2) < 1 Then a = -1 * a
                    f = rnd.Next(1, 13) '数字を設定

                    m = a
                    n = f

                    '約分
                    c1 = 1
                    For n1 = 1 To 20
                        If m Mod n1 = 0 And n Mod n1 = 0 Then
                            c1 = n1
                        End If
                    Next
                    m = m / c1
                    n = n / c1

                    If n = 1 Then
                        Select Case m
                            Case Is < -1
                                l = m.ToString + l2
                            Case -1
                                l = "-" + l2
                            Case 1
                                l = l2
                            Case Is > 1
                                l = m.ToString + l2
                        End Select
                    Else
                        If m < 0 Then
                            l = "-#" & Math.Abs(m).ToString & "/" & n.ToString & "#" & l2 '式を設定
                        Else
                            l = "#" & Math.Abs(m).ToString & "/" & n.ToString & "#" & l2 '式を設定
                        End If
                    End If
                    a = m
                    f = n


                    ' The constant's fraction is redrawn while its reduced denominator is 1 or
                    ' equals f, so it is never an integer and its denominator differs from the
                    ' coefficient's.
                    Do
                        b = rnd.Next(1, 13) '数字を設定
                        If rnd.Next(0, 2) < 1 Then b = -1 * b
                        e = rnd.Next(1, 13) '数字を設定

                        m = b
                        n = e

                        '約分
                        c1 = 1
                        For n1 = 1 To 20
                            If m Mod n1 = 0 And n Mod n1 = 0 Then
                                c1 = n1
                            End If
                        Next
                        m = m / c1
                        n = n / c1
                    Loop While ((n = f Or n = 1))

                    If n = 1 Then
                        If m < 0 Then
                            p = m.ToString
                        Else
                            p = "+" & m.ToString
                        End If
                    Else
                        If m < 0 Then
                            p = "-#" & Math.Abs(m).ToString & "/" & n.ToString & "#"
                        Else
                            p = "+#" & Math.Abs(m).ToString & "/" & n.ToString & "#"
                        End If
                    End If
                    b = m
                    e = n

                    ' c is a multiple of both reduced denominators, so a·c/f and b·c/e are exact
                    ' integers; for example, 2/3 and 1/2 with c=6 give 4 and 3.
                    c = f * e
                    If rnd.Next(0, 2) < 1 Then c = -1 * c
                    If c < 0 Then
                        q = "(" & c.ToString & ")" 'カッコを設定
                    Else
                        q = c.ToString
                    End If
                    ' Example: 2/3, 1/2 and c=6 produce "Í#2/3#x+#1/2#Ì×6", with the answer
                    ' "4x+3".
                    monst(i) = "Í" & l & p & "Ì×" & q


                    'もんだい解答を作成
                    j = (a * c) / f '為に計算

                    ' a is nonzero, so j is nonzero; ±1 collapses to the bare variable, as in the
                    ' other items.
                    Select Case j
                        Case Is < -1
                            mkota(i) = j.ToString + l2
                        Case -1
                            mkota(i) = "-" + l2
                        Case 1
                            mkota(i) = l2
                        Case Is > 1
                            mkota(i) = j.ToString + l2
                    End Select

                    ' The constant term b·c/e always carries an explicit sign before it is
                    ' appended.
                    j = (b * c) / e
                    If j < 0 Then r = j.ToString ':符号を付ける
                    If j >= 0 Then r = "+" + j.ToString

                    mkota(i) = mkota(i) & r

                    ' Item 9 puts its hint in slot i+10 and its answer in slot i+20 and leaves
                    ' slot i empty, unlike the other items.
                    stkota(i + 10) = l & "×" & q & p & "×" & q
                    stkota(i + 20) = mkota(i)
                    stkota(i) = ""

                ' Item 10 mirrors item 9 with the integer in front, c×(a/f·x + b/e); s and t are
                ' the two hint factors, with negatives enclosed.
                Case 10
                    miti(10) = 10
                    a = rnd.Next(1, 13) '数字を設定
                    If rnd.Next(0, 2) < 1 Then a = -1 * a
                    f = rnd.Next(1, 13) '数字を設定

                    m = a
                    n = f

                    '約分
                    c1 = 1
                    For n1 = 1 To 20
                        If m Mod n1 = 0 And n Mod n1 = 0 Then
                            c1 = n1
                        End If
                    Next
                    m = m / c1
                    n = n / c1

                    If n = 1 Then
                        Select Case m
                            Case Is < -1
                                l = m.ToString + l2
                                s = "(" & l & ")"
                            Case -1
                                l = "-" + l2
                                s = "(" & l & ")"
                            Case 1
                                l = l2
                                s = l
                            Case Is > 1
                                l = m.ToString + l2
                                s = l
                        End Select
                    Else
                        If m < 0 Then
                            l = "-#" & Math.Abs(m).ToString & "/" & n.ToString & "#" & l2 '式を設定
                            s = "Í-#" & Math.Abs(m).ToString & "/" & n.ToString & "#Ì" & l2
                        Else
                            l = "#" & Math.Abs(m).ToString & "/" & n.ToString & "#" & l2
                            s = l
                        End If
                    End If
                    a = m
                    f = n


                    Do
                        b = rnd.Next(1, 13) '数字を設定
                        If rnd.Next(0, 2) < 1 Then b = -1 * b
                        e = rnd.Next(1, 13) '数字を設定

                        m = b
                        n = e

                        '約分
                        c1 = 1
                        For n1 = 1 To 20
                            If m Mod n1 = 0 And n Mod n1 = 0 Then
                                c1 = n1
                            End If
                        Next
                        m = m / c1
                        n = n / c1
                    Loop While ((n = f Or n = 1))

                    ' p is the constant as it appears inside the bracket; t is the same value as
                    ' the hint's second factor, enclosed when negative.
                    If n = 1 Then
                        If m < 0 Then
                            p = m.ToString
                            t = "(" & p & ")"
                        Else
                            p = "+" & m.ToString
                            t = m.ToString
                        End If
                    Else
                        If m < 0 Then
                            p = "-#" & Math.Abs(m).ToString & "/" & n.ToString & "#"
                            t = "Í" & p & "Ì"
                        Else
                            p = "+#" & Math.Abs(m).ToString & "/" & n.ToString & "#"
                            t = "#" & Math.Abs(m).ToString & "/" & n.ToString & "#"
                        End If
                    End If
                    b = m
                    e = n

                    ' Making c = ±f·e again keeps both products whole, and u4 gives c an explicit
                    ' sign for the second hint product.
                    c = f * e
                    If rnd.Next(0, 2) < 1 Then c = -1 * c
                    If c < 0 Then
                        q = c.ToString
                        u4 = q
                    Else
                        q = c.ToString
                        u4 = "+" & q
                    End If
                    ' Example: c=-6 with 2/3 and 1/2 gives "-6Í#2/3#x+#1/2#Ì", the hint
                    ' "-6×#2/3#x-6×#1/2#" and the answer "-4x-3".
                    monst(i) = q & "Í" & l & p & "Ì"


                    'もんだい解答を作成
                    j = (a * c) / f '為に計算

                    Select Case j
                        Case Is < -1
                            mkota(i) = j.ToString + l2
                        Case -1
                            mkota(i) = "-" + l2
                        Case 1
                            mkota(i) = l2
                        Case Is > 1
                            mkota(i) = j.ToString + l2
                    End Select
                    j = (b * c) / e
                    If j < 0 Then r = j.ToString ':符号を付ける
                    If j >= 0 Then r = "+" + j.ToString

                    mkota(i) = mkota(i) & r
                    stkota(i) = q & "×" & s & u4 & "×" & t
                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""
            End Select
        Next

        ' The title is drawn at the top and problem i at y = 55·i, so the first row is at 55 and
        ' the tenth at 550. RadioButton5 decides whether "=answer" is appended to each row.
        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i) & "=" & mkota(i), 15)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 15)
            End If


        Next
        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Copies indices 0..10 of the question, answer and miti arrays and 0..100 of stkota into the
    ''' shared arrays, so stkota needs at least 101 elements.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim i As Integer
        For i = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next
        For i = 0 To 100
            monstkota(i) = stkota(i)
        Next
        ' The copy comes first, so the arrays already hold the current set when the form opens;
        ' closing the default instance first makes Show start a fresh one.
        Form32.Close()
        Form32.Show()
    End Sub
    ''' <summary>
    ''' Same hand-off as Button10_Click, opening Form33 instead.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        Dim i As Integer
        For i = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next
        For i = 0 To 100
            monstkota(i) = stkota(i)
        Next
        Form33.Close()
        Form33.Show()
    End Sub
    ''' <summary>
    ''' Same hand-off as Button10_Click, opening Form34 instead.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        Dim i As Integer
        For i = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next
        For i = 0 To 100
            monstkota(i) = stkota(i)
        Next
        Form34.Close()
        Form34.Show()
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then puts the drawn image on the clipboard; the True argument keeps
    ''' the data there after the application exits.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox1.Click
        Dim ret As DialogResult = MessageBox.Show("クリックボードにコピーしますか？",
                      "",
                      MessageBoxButtons.YesNo,
                      MessageBoxIcon.Information)
        If ret = DialogResult.Yes Then
            With PictureBox1
                If .Image IsNot Nothing Then
                    Clipboard.SetDataObject(.Image, True)
                End If
            End With
            MessageBox.Show("クリックボードにコピーしました。")
        End If


    End Sub

    ''' <summary>
    ''' Buttons 1–9 and 11 each regenerate the sheet with a different generator; Button11 runs Mon10
    ''' above.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Mon1()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Mon2()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Mon3()
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        mon4()
    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Mon6()
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Mon5()
    End Sub
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Mon7()
    End Sub
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Mon8()
    End Sub
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Mon9()
    End Sub
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Mon10()
    End Sub
    ''' <summary>
    ''' Opens Form35 anew without copying any arrays.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        Form35.Close()
        Form35.Show()
    End Sub
    ''' <summary>
    ''' Shows the answers for the set already generated, without new random values: it copies stkota
    ''' and redraws every row with "=answer". It then hides itself and selects RadioButton5, so
    ''' later Mon10 runs print answers too.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim i As Integer

        For i = 0 To 100
            monstkota(i) = stkota(i)
        Next


        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i) & "=" & mkota(i), 15)
        Next
        PictureBox1.Image = img
        Button12.Hide()
        RadioButton6.Checked = False
        RadioButton5.Checked = True
    End Sub
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim i, n As Integer
        ' "Text = "" = False" is evaluated as (Text = "") = False, so only a non-empty box is
        ' checked. An empty box is allowed, but any text must parse to 1..10; otherwise the box is
        ' cleared and focused and nothing opens.
        If TextBox3.Text = "" = False Then
            ' When TryParse fails it leaves n at 0, so the n < 1 test also catches text that is
            ' not a number.
            If Not Integer.TryParse(TextBox3.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        End If
        ' The same rule is applied in turn to TextBox4 through TextBox8, and the first bad box
        ' stops the handler.
        If TextBox4.Text = "" = False Then
            If Not Integer.TryParse(TextBox4.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
        End If
        If TextBox5.Text = "" = False Then
            If Not Integer.TryParse(TextBox5.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox5.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If
        End If
        If TextBox6.Text = "" = False Then
            If Not Integer.TryParse(TextBox6.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox6.Text = ""
                TextBox6.Focus()
                Exit Sub
            End If
        End If
        If TextBox7.Text = "" = False Then
            If Not Integer.TryParse(TextBox7.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox7.Text = ""
                TextBox7.Focus()
                Exit Sub
            End If
        End If
        If TextBox8.Text = "" = False Then
            If Not Integer.TryParse(TextBox8.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox8.Text = ""
                TextBox8.Focus()
                Exit Sub
            End If
        End If

        ' Only after all six boxes pass are the arrays copied and Form36 opened.
        For i = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next
        For i = 0 To 100
            monstkota(i) = stkota(i)
        Next

        Form36.Close()
        Form36.Show()

    End Sub
    ''' <summary>
    ''' Only digit keys and Backspace get through; other keys are dropped by setting Handled. Digits
    ''' alone can still form 0 or values above 10, which the click handlers reject.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress, TextBox7.KeyPress, TextBox6.KeyPress, TextBox5.KeyPress, TextBox4.KeyPress, TextBox3.KeyPress
        If ((e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back) Then
            'キーが押されたときに0～9以外の場合は、イベントをキャンセルする
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same checks as Button13_Click, but only for TextBox3–6, before the arrays are copied and
    ''' Form37 is opened.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim i, n As Integer
        If TextBox3.Text = "" = False Then
            If Not Integer.TryParse(TextBox3.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        End If
        If TextBox4.Text = "" = False Then
            If Not Integer.TryParse(TextBox4.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
        End If
        If TextBox5.Text = "" = False Then
            If Not Integer.TryParse(TextBox5.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox5.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If
        End If
        If TextBox6.Text = "" = False Then
            If Not Integer.TryParse(TextBox6.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox6.Text = ""
                TextBox6.Focus()
                Exit Sub
            End If
        End If

        For i = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next
        For i = 0 To 100
            monstkota(i) = stkota(i)
        Next

        Form37.Close()
        Form37.Show()


    End Sub
End Class
