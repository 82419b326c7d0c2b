' Builds a worksheet of ten signed-number exercises, one for each of ten expression shapes, and
' draws it into the image shown in PictureBox1. Mon6 draws random integers and fractions and
' reduces them. It stores the question text in monst, the final answer in mkota and up to three
' working lines in stkota at S1, S1 + 10 and S1 + 20, all arrays held by Form31. Each case loops
' back through GoTo labels until its draws avoid unwanted values and, from case 4 on, answers
' whose reduced terms reach the case's limit. Only after all ten slots are filled does the closing
' loop hand the strings to Gyou2, adding answers when RadioButton5 is checked.
Option Strict Off
Partial Public Class Form31
    ''' <summary>
    ''' Fills slots 1 to 10 of monst, mkota and stkota in order, then draws them. Fractions are
    ''' written as a sign followed by "#numerator/denominator#", with the sign kept outside the #
    ''' pair and the numerator always shown as an absolute value. Later working lines and the
    ''' drawing loop read these slots by index, so a case must write every slot it owns, even with
    ''' an empty string.
    ''' </summary>
    Sub Mon6()
        syoki()
        miti(1) = 1
        ' One set of locals serves all ten cases. No case depends on values left by an earlier
        ' one, because each case draws fresh values before reading them. hasan always ends as the
        ' largest tried divisor shared by the current numerator h and denominator i.
        Dim b As Integer, a As Integer, c As Integer, d As Integer, e As Integer, f As Integer, h As Integer, i As Integer, j As Integer, k As Integer
        Dim hasan As Integer
        Dim A1, A2, A3, A4 As String
        Dim m, mojiretu, A6, B5 As String
        Dim AAA, BBB As Boolean
        A1 = "" : A2 = "" : A3 = "" : A4 = ""
        ' Clears a 600 by 610 area of the drawing surface g to white, so text from an earlier
        ' worksheet does not show through the new one.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        ' Slot 0 of monst holds the heading. Slots 1 to 10 hold the questions, so the heading
        ' cannot collide with a problem.
        monst(0) = "次の計算をしなさい。"
        ' S1 is both the problem number and the array index. Case n writes monst(n), mkota(n),
        ' stkota(n), stkota(n + 10) and stkota(n + 20), which gives exactly one problem of each
        ' type in a fixed order.
        For S1 As Integer = 1 To 10
            Select Case S1
                Case 1
                    A1 = ""
                    A2 = ""
                    A3 = ""
                    Dim AA As Boolean
                    Dim BB As Boolean
                    AA = False
                    BB = False

                    ' The three labels mark the same spot, so jumping to MT2 or MT3 redraws both b
                    ' and c from scratch. The same pattern of stacked labels repeats in every
                    ' case.
                    MT1:
                    MT2:
                    MT3:
                    ' Draws |b| from 2 to 9, because the upper bound of Next is exclusive. The
                    ' coin flip rnd.Next(0, 2) < 1 then makes it negative half of the time.
                    b = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    ' A negative base is put in parentheses before the "^" suffix, so that the
                    ' square covers the sign. The working line shows that square as b * b. AA
                    ' records the parenthesized base so that the outer bracket can switch to
                    ' braces.
                    If b < 0 Then
                        A2 = "(" & b.ToString & ")^"
                        AA = True
                    Else
                        A2 = b.ToString & "^"
                    End If
                    MT4_1:
                    ' Redraws c until it differs from b. If b = c, then b squared minus c squared
                    ' would be zero over a divisor of 2b.
                    c = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    Else
                    End If
                    If b = c Then
                        GoTo MT4_1
                    End If
                    If c < 0 Then
                        A3 = "(" & c.ToString & ")^"
                        BB = True
                    Else
                        A3 = c.ToString & "^"
                    End If
                    ' The divisor is b + c. A divisor of 1 would make the division trivial, and c
                    ' = -b would make it zero. Both jump back and draw a fresh pair.
                    a = b + c
                    If a = 1 Then
                        GoTo MT3
                    End If
                    A1 = a.ToString
                    If a = 0 Then
                        GoTo MT2
                    End If
                    ' Because b squared minus c squared equals (b + c)(b - c), dividing by b + c
                    ' leaves b - c. For example, b = 5 and c = -3 give "{5^-(-3)^}÷2", then
                    ' "(25-9)÷2", then "16÷2", with the answer 8.
                    mkota(S1) = (b - c).ToString
                    ' When either base carries parentheses, the outer grouping uses braces
                    ' instead, so that the brackets do not nest as identical parentheses.
                    If AA = True Or BB = True Then
                        If a < 0 Then
                            ' A negative divisor is wrapped in parentheses after ÷, in both the
                            ' question and the first two working lines. The third working line
                            ' repeats the answer.
                            monst(S1) = "{" & A2 & "-" & A3 & "}÷(" & A1 & ")"
                            stkota(S1) = "(" & (b * b).ToString & "-" & (c * c).ToString & ")÷(" & A1 & ")"
                            stkota(S1 + 10) = (b * b - c * c).ToString & "÷(" & A1 & ")"
                            stkota(S1 + 20) = mkota(S1)
                        Else
                            monst(S1) = "{" & A2 & "-" & A3 & "}÷" & A1
                            stkota(S1) = "(" & (b * b).ToString & "-" & (c * c).ToString & ")÷" & A1
                            stkota(S1 + 10) = (b * b - c * c).ToString & "÷" & A1
                            stkota(S1 + 20) = mkota(S1)
                        End If
                    Else
                        If a < 0 Then
                            monst(S1) = "(" & A2 & "-" & A3 & ")÷(" & A1 & ")"
                            stkota(S1) = "(" & (b * b).ToString & "-" & (c * c).ToString & ")÷(" & A1 & ")"
                            stkota(S1 + 10) = (b * b - c * c).ToString & "÷(" & A1 & ")"
                            stkota(S1 + 20) = mkota(S1)
                        Else
                            monst(S1) = "(" & A2 & "-" & A3 & ")÷" & A1
                            stkota(S1) = "(" & (b * b).ToString & "-" & (c * c).ToString & ")÷" & A1
                            stkota(S1 + 10) = (b * b - c * c).ToString & "÷" & A1
                            stkota(S1 + 20) = mkota(S1)
                        End If
                    End If

                ' Same layout as case 1, but the divisor is b - c. The difference of squares then
                ' reduces to b + c.
                Case 2
                    A1 = ""
                    A2 = ""
                    A3 = ""
                    Dim AA As Boolean
                    Dim BB As Boolean
                    AA = False
                    BB = False
                    MT11:
                    MT12:
                    MT13:
                    b = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    Else
                    End If
                    If b < 0 Then
                        A2 = "(" & b.ToString & ")^"
                        AA = True
                    Else
                        A2 = b.ToString & "^"
                    End If
                    MT14_1:
                    c = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    Else
                    End If
                    If b = c Then
                        GoTo MT14_1
                    End If
                    If c < 0 Then
                        A3 = "(" & c.ToString & ")^"
                        BB = True
                    Else
                        A3 = c.ToString & "^"
                    End If
                    ' Since b and c differ, a is never zero here. The a = 1 check keeps a trivial
                    ' divisor out, by jumping back to MT13 for a fresh pair.
                    a = b - c
                    If a = 1 Then
                        GoTo MT13
                    End If
                    A1 = a.ToString
                    If a = 0 Then
                        GoTo MT12
                    End If
                    ' For example, b = -4 and c = 6 give the divisor -10, shown as "÷(-10)". The
                    ' working lines are "(16-36)÷(-10)" and "-20÷(-10)", and the answer is b + c =
                    ' 2.
                    mkota(S1) = (b + c).ToString
                    If AA = True Or BB = True Then
                        If a < 0 Then
                            monst(S1) = "{" & A2 & "-" & A3 & "}÷(" & A1 & ")"
                            stkota(S1) = "(" & (b * b).ToString & "-" & (c * c).ToString & ")÷(" & A1 & ")"
                            stkota(S1 + 10) = (b * b - c * c).ToString & "÷(" & A1 & ")"
                            stkota(S1 + 20) = mkota(S1)
                        Else
                            monst(S1) = "{" & A2 & "-" & A3 & "}÷" & A1
                            stkota(S1) = "(" & (b * b).ToString & "-" & (c * c).ToString & ")÷" & A1
                            stkota(S1 + 10) = (b * b - c * c).ToString & "÷" & A1
                            stkota(S1 + 20) = mkota(S1)
                        End If
                    Else
                        If a < 0 Then
                            monst(S1) = "(" & A2 & "-" & A3 & ")÷(" & A1 & ")"
                            stkota(S1) = "(" & (b * b).ToString & "-" & (c * c).ToString & ")÷(" & A1 & ")"
                            stkota(S1 + 10) = (b * b - c * c).ToString & "÷(" & A1 & ")"
                            stkota(S1 + 20) = mkota(S1)
                        Else
                            monst(S1) = "(" & A2 & "-" & A3 & ")÷" & A1
                            stkota(S1) = "(" & (b * b).ToString & "-" & (c * c).ToString & ")÷" & A1
                            stkota(S1 + 10) = (b * b - c * c).ToString & "÷" & A1
                            stkota(S1 + 20) = mkota(S1)
                        End If
                    End If
                ' Multiplies a difference of squares by a signed integer a, with |a| from 2 to 9.
                ' The answer is a times (b squared minus c squared), so no divisor needs to be
                ' checked.
                Case 3
                    A1 = ""
                    A2 = ""
                    A3 = ""
                    Dim AA As Boolean
                    Dim BB As Boolean
                    AA = False
                    BB = False
                    MT21:
                    MT22:
                    MT23:
                    a = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    A1 = a.ToString

                    b = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    Else
                    End If
                    If b < 0 Then
                        A2 = "(" & b.ToString & ")^"
                        AA = True
                    Else
                        A2 = b.ToString & "^"
                    End If
                    MT23_1:
                    c = rnd.Next(2, 10)

                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    Else
                    End If
                    If b = c Then
                        GoTo MT23_1
                    End If
                    If c < 0 Then
                        A3 = "(" & c.ToString & ")^"
                        BB = True
                    Else
                        A3 = c.ToString & "^"
                    End If
                    'mkotaはa*(b*b-c*c)
                    mkota(S1) = (a * (b * b - c * c)).ToString
                    ' A coin flip decides whether the multiplier comes before or after the
                    ' bracket. For example, a = -3, b = 2 and c = 4 with the multiplier first give
                    ' "-3×(2^-4^)", then "-3×(4-16)", then "-3×(-12)", with the answer 36.
                    If AA = True Or BB = True Then
                        If rnd.Next(0, 2) < 1 Then
                            monst(S1) = A1 & "×{" & A2 & "-" & A3 & "}"
                            stkota(S1) = A1 & "×(" & (b * b).ToString & "-" & (c * c).ToString & ")"
                            ' When the multiplier comes first, a negative difference is
                            ' parenthesized after ×. When the bracket comes first, the difference
                            ' leads the line and needs no parentheses.
                            If (b * b - c * c) < 0 Then
                                stkota(S1 + 10) = A1 & "×(" & (b * b - c * c).ToString & ")"
                            Else
                                stkota(S1 + 10) = A1 & "×" & (b * b - c * c).ToString
                            End If

                            stkota(S1 + 20) = mkota(S1)
                        Else

                            If a < 0 Then
                                monst(S1) = "{" & A2 & "-" & A3 & "}×(" & A1 & ")"
                                stkota(S1) = "(" & (b * b).ToString & "-" & (c * c).ToString & ")×(" & A1 & ")"
                                stkota(S1 + 10) = (b * b - c * c).ToString & "×(" & A1 & ")"
                                stkota(S1 + 20) = mkota(S1)
                            Else
                                monst(S1) = "{" & A2 & "-" & A3 & "}×" & A1
                                stkota(S1) = "(" & (b * b).ToString & "-" & (c * c).ToString & ")×" & A1
                                stkota(S1 + 10) = (b * b - c * c).ToString & "×" & A1
                                stkota(S1 + 20) = mkota(S1)
                            End If
                        End If
                    Else
                        If rnd.Next(0, 2) < 1 Then
                            monst(S1) = A1 & "×(" & A2 & "-" & A3 & ")"
                            stkota(S1) = A1 & "×(" & (b * b).ToString & "-" & (c * c).ToString & ")"
                            If (b * b - c * c) < 0 Then
                                stkota(S1 + 10) = A1 & "×(" & (b * b - c * c).ToString & ")"
                            Else
                                stkota(S1 + 10) = A1 & "×" & (b * b - c * c).ToString
                            End If

                            stkota(S1 + 20) = mkota(S1)
                        Else
                            If a < 0 Then
                                monst(S1) = "(" & A2 & "-" & A3 & ")×(" & A1 & ")"
                                stkota(S1) = "(" & (b * b).ToString & "-" & (c * c).ToString & ")×(" & A1 & ")"
                                stkota(S1 + 10) = (b * b - c * c).ToString & "×(" & A1 & ")"
                                stkota(S1 + 20) = mkota(S1)
                            Else
                                monst(S1) = "(" & A2 & "-" & A3 & ")×" & A1
                                stkota(S1) = "(" & (b * b).ToString & "-" & (c * c).ToString & ")×" & A1
                                stkota(S1 + 10) = (b * b - c * c).ToString & "×" & A1
                                stkota(S1 + 20) = mkota(S1)
                            End If
                        End If
                    End If
                ' Builds a/d plus (b/e) times (c/f). Each fraction is reduced before it is
                ' formatted, and the answer is formed over the common denominator d*e*f.
                Case 4
                    A1 = "" : A2 = "" : A3 = "" : A4 = ""
                    MT31:
                    MT32:
                    MT33:
                    '「a/d」(b/e)*(c/f)
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    Else
                    End If
                    d = rnd.Next(1, 10)
                    '最初にÌa/dÌをつくる
                    h = a
                    i = d
                    ' Because |a| and d are at most 9, their common divisors are at most 9. This
                    ' loop up to 20 therefore leaves hasan at the greatest common divisor. j = 1
                    ' always divides, so hasan is at least 1.
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    ' With Option Strict Off, the Double from / is converted back to Integer. The
                    ' result is exact here because hasan divides both h and i.
                    h = h / hasan
                    i = i / hasan
                    ' A reduced denominator of 1 gives a plain integer, such as "-3". Otherwise
                    ' the result is a "#|h|/i#" fraction preceded by "-" when h is negative. For
                    ' example, a = -6 and d = 4 reduce to "-#3/2#".
                    If i = 1 Then
                        A1 = h.ToString
                    Else
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        A1 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If
                    a = h
                    d = i

                    'b/eをつくる
                    MT46:
                    ' b/e uses |b| from 2 to 9 and e from 1 to 9. It is reduced in the same way as
                    ' a/d before the ±1 check.
                    b = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    Else
                    End If
                    e = rnd.Next(1, 10)
                    h = b
                    i = e
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    ' Redraws b/e whenever its reduced value is 1 or -1, so the product term never
                    ' collapses to just the value of c/f.
                    If (Math.Abs(h / i) = 1) Then
                        GoTo MT46
                    End If

                    ' A2 follows A1 directly in the question, so it always carries its own "+" or
                    ' "-". That sign is what joins the two terms into a sum.
                    If i = 1 Then
                        '分子はhしかない 分母i=1
                        If h < 0 Then
                            A2 = h.ToString
                        Else
                            A2 = "+" & h.ToString
                        End If
                    Else
                        '分子が負の場合i=1
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = "+"
                        End If
                        A2 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If

                    'c/f
                    b = h
                    e = i
                    MT48:
                    ' c/f is redrawn until its reduced denominator is not 1, so the second factor
                    ' is always shown as a fraction.
                    c = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    Else
                    End If
                    f = rnd.Next(1, 10)
                    h = c
                    i = f
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If i = 1 Then
                        GoTo MT48
                    End If

                    If i = 1 Then
                        If h < 0 Then
                            A3 = "(" & h.ToString & ")"
                        Else
                            'iの場合 hのみ
                            A3 = h.ToString & ""
                        End If
                    Else
                        If h < 0 Then
                            mojiretu = "-"

                            ' A negative fraction after × is enclosed in the Í and Ì markers,
                            ' which take the place that plain parentheses take around a negative
                            ' integer.
                            A3 = "Í" & mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#Ì"
                        Else
                            mojiretu = ""
                            A3 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        End If
                    End If
                    c = h
                    f = i
                    '各分数の代入、はじめは「 +,-」のみ分子に足し引く
                    monst(S1) = A1 & A2 & "×" & A3

                    '各分子の計算で分子同士をかける h=a*e*f+d*b*c
                    '各分母の計算で分母をかける i=d*e*f
                    h = a * e * f + d * b * c
                    ' The numerator is a*e*f + d*b*c over d*e*f. For example, 1/2, 3 and -2/3 give
                    ' the question "#1/2#+3×Í-#2/3#Ì" and h = 3 - 12 = -9 over i = 6. These reduce
                    ' to -3/2, which matches 1/2 - 2.
                    i = d * e * f
                    ' Products can exceed 9, so the search for a common divisor here runs up to
                    ' 100. hasan is the largest j in that range that divides both h and i.
                    j = 1 : For j = 1 To 100
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    '100以内の数がのこっていたら整数にして約分
                    j = 1 : For j = 1 To 10
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    ' A second pass over 1 to 10 divides out any shared factor still present
                    ' before the size check.
                    h = h / hasan
                    i = i / hasan

                    ' Restarts the whole problem at MT31 when the reduced answer has a numerator
                    ' of magnitude 51 or more, or a denominator of 51 or more. Here d, e and f are
                    ' all positive, so i is never negative.
                    If Math.Abs(h) >= 51 Or i >= 51 Then
                        GoTo MT31
                    End If

                    ' mkota uses the same integer or "#|h|/i#" format as the terms. For a result
                    ' of -3/2 it becomes "-#3/2#".
                    If i = 1 Then
                        '分子だけの時（有理数）
                        mkota(S1) = h.ToString
                    Else
                        '分数のときは約分して、必要があれば帯分数
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        mkota(S1) = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If
                    '途中の式 
                    h = b * c
                    ' The first working line replaces the product (b/e)(c/f) with its reduced
                    ' value. In the example, -6/3 reduces to -2, so stkota(4) becomes "#1/2#-2".
                    i = e * f

                    j = 1 : For j = 1 To 100
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan

                    ' The product follows A1 directly, so a positive value gets an explicit "+". A
                    ' negative integer already carries its minus from ToString.
                    If i = 1 Then
                        If h < 0 Then
                            stkota(S1) = A1 & h.ToString
                        Else
                            stkota(S1) = A1 & "+" & h.ToString
                        End If
                    Else
                        If h < 0 Then
                            stkota(S1) = A1 & "-" & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        Else
                            stkota(S1) = A1 & "+" & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        End If
                    End If

                    ' k from Smallbai(d, i) acts as the denominator for combining A1 with the
                    ' product. When k is 1, the answer is the only step left and stkota(S1 + 20)
                    ' is blanked. Otherwise the combined line goes in slot S1 + 10 and the answer
                    ' moves to S1 + 20.
                    k = Smallbai(d, i)
                    If k = 1 Then
                        stkota(S1 + 10) = mkota(S1)
                        stkota(S1 + 20) = ""
                    Else
                        If h < 0 Then

                            ' The numerators are scaled by k/d and k/i. A negative h prints its
                            ' own minus, so no "+" is inserted. With k = 2 in the example, this
                            ' writes "#1-4/2#".
                            stkota(S1 + 10) = "#" & (a * k / d).ToString & (h * k / i).ToString & "/" & k.ToString & "#"
                        Else
                            stkota(S1 + 10) = "#" & (a * k / d).ToString & "+" & (h * k / i).ToString & "/" & k.ToString & "#"
                        End If

                        stkota(S1 + 20) = mkota(S1)
                    End If

                ' Builds a/d plus (b/e) divided by (c/f). The divisor's numerator c is at least 2
                ' in magnitude, so the division never hits zero.
                Case 5
                    A1 = "" : A2 = "" : A3 = "" : A4 = ""
                    MT51:
                    MT52:
                    MT53:
                    '「a/d」(b/e)÷(c/f)
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    Else
                    End If
                    d = rnd.Next(1, 10)
                    '最初にÌa/dÌをつくる
                    h = a
                    i = d
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If i = 1 Then
                        A1 = h.ToString
                    Else
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        A1 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If
                    a = h
                    d = i

                    'b/eをつくる
                    MT56:
                    b = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    Else
                    End If
                    e = rnd.Next(1, 10)
                    h = b
                    i = e
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    ' As in case 4, a quotient term whose reduced value is ±1 is redrawn.
                    If (Math.Abs(h / i) = 1) Then
                        GoTo MT56
                    End If
                    ' A reduced value of exactly 1 is turned into -1. This rule recurs for every
                    ' term drawn in cases 5 to 10.
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    If i = 1 Then
                        '分子はhしかない 分母i=1
                        If h < 0 Then
                            A2 = h.ToString
                        Else
                            A2 = "+" & h.ToString
                        End If
                    Else
                        '分子が負の場合i=1
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = "+"
                        End If
                        A2 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If

                    'c/f
                    b = h
                    e = i
                    MT58:
                    c = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    Else
                    End If
                    f = rnd.Next(1, 10)
                    h = c
                    i = f
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    ' Redraws c/f until its reduced denominator is not 1, so the divisor is always
                    ' a fraction.
                    If i = 1 Then
                        GoTo MT58
                    End If
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    If i = 1 Then

                        If h < 0 Then
                            A3 = "(" & h.ToString & ")"
                        Else
                            'iの場合 hのみ
                            A3 = h.ToString & ""
                        End If
                    Else
                        If h < 0 Then
                            mojiretu = "-"

                            A3 = "Í" & mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#Ì"
                        Else
                            mojiretu = ""
                            A3 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        End If
                    End If
                    c = h
                    f = i
                    '各分数の代入、はじめは「 +,-」のみ分子に足し引く
                    monst(S1) = A1 & A2 & "÷" & A3

                    '各分子の計算 h=a*e*c+b*f*d
                    '各分母の計算 i=d*e*c
                    h = a * e * c + b * f * d
                    ' Dividing by c/f multiplies by f/c, so the answer is (a*e*c + b*f*d) over
                    ' d*e*c. For example, 1/2 + 3 ÷ (-3/2) gives h = -3 + 18 = 15 over i = -6.
                    i = d * e * c
                    ' c can be negative, which makes the denominator negative. Flipping both signs
                    ' keeps i positive, which the size check and the "#|h|/i#" format rely on. In
                    ' the example, 15/-6 becomes -15/6, which reduces to -5/2.
                    If i < 0 Then
                        h = -1 * h
                        i = -1 * i
                    End If
                    j = 1 : For j = 1 To 100
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    '100以内の数がのこっていたら整数にして約分
                    j = 1 : For j = 1 To 10
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan

                    ' Restarts from MT51 when the reduced numerator's magnitude or the denominator
                    ' reaches 50.
                    If Math.Abs(h) >= 50 Or i >= 50 Then
                        GoTo MT51
                    End If

                    If i = 1 Then
                        '分子だけの時（有理数）
                        mkota(S1) = h.ToString
                    Else
                        '分数のときは約分して、必要があれば帯分数
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        mkota(S1) = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If
                    '途中の式
                    h = b * f
                    ' The first working line shows the quotient (b/e)÷(c/f) as b*f over e*c, with
                    ' the sign moved to the numerator. In the example, 3 over -3 becomes -1.
                    i = e * c
                    If i < 0 Then
                        h = -1 * h
                        i = -1 * i
                    End If
                    j = 1 : For j = 1 To 100
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If i = 1 Then
                        If h < 0 Then
                            stkota(S1) = A1 & h.ToString
                        Else
                            stkota(S1) = A1 & "+" & h.ToString
                        End If
                    Else
                        If h < 0 Then
                            stkota(S1) = A1 & "-" & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        Else
                            stkota(S1) = A1 & "+" & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        End If
                    End If

                    ' Same combination step as case 4. A1 and the reduced quotient are written
                    ' over k from Smallbai(d, i), and the answer moves to stkota(S1 + 20) unless k
                    ' is 1.
                    k = Smallbai(d, i)
                    If k = 1 Then
                        stkota(S1 + 10) = mkota(S1)
                        stkota(S1 + 20) = ""
                    Else
                        If h < 0 Then

                            stkota(S1 + 10) = "#" & (a * k / d).ToString & (h * k / i).ToString & "/" & k.ToString & "#"
                        Else
                            stkota(S1 + 10) = "#" & (a * k / d).ToString & "+" & (h * k / i).ToString & "/" & k.ToString & "#"
                        End If

                        stkota(S1 + 20) = mkota(S1)
                    End If

                ' Builds (a/d) times (b/e + c/f). The first factor is always a true fraction, and
                ' the bracket is a sum of two signed terms.
                Case 6
                    A1 = "" : A2 = "" : A3 = "" : A4 = ""
                    MT61:
                    MT62:
                    MT63:
                    '(a/b)*(c/d+e/f)
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    Else
                    End If
                    d = rnd.Next(1, 10)
                    '最初に(a/b)（普通の分数）をつくる
                    h = a
                    i = d
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    ' Redraws a/d until its reduced denominator is not 1, so the leading factor
                    ' always shows as a fraction.
                    If i = 1 Then
                        GoTo MT63
                    End If
                    If i = 1 Then
                        A1 = h.ToString
                    Else
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        A1 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If
                    a = h
                    d = i

                    '（c/d）をつくる
                    b = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    Else
                    End If
                    e = rnd.Next(1, 10)
                    h = b
                    i = e
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    ' A b/e that reduces to 1, as when b = e, is turned into -1.
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    ' m opens the bracket, so a positive value gets no "+". AAA records whether m
                    ' is a fraction, for the choice of bracket markers.
                    If i = 1 Then
                        '分子はhしかない 分母i=1
                        m = h.ToString
                        AAA = False
                    Else
                        '分子が負の場合i=1
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        m = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        AAA = True
                    End If

                    b = h
                    e = i
                    'c/f
                    c = rnd.Next(2, 6)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    Else
                    End If
                    f = rnd.Next(1, 6)
                    h = c
                    i = f
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j		' hasan は最大公約数
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    ' A4 follows m inside the bracket, so it carries its own "+" or "-". BBB
                    ' records whether A4 is a fraction.
                    If i = 1 Then
                        If h < 0 Then
                            A4 = h.ToString
                        Else
                            A4 = "+" & h.ToString
                        End If
                        BBB = False

                    Else
                        If h < 0 Then
                            mojiretu = "-"
                            A4 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        Else
                            mojiretu = "+"
                            A4 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        End If
                        BBB = True
                    End If
                    c = h
                    f = i
                    '各分数の代入、分数の場合は()をつける
                    If AAA = True Or BBB = True Then
                        monst(S1) = A1 & "×Í" & m & A4 & "Ì"
                    Else
                        monst(S1) = A1 & "×(" & m & A4 & ")"
                    End If


                    '各分子の計算で計算 h=a*(b*f+c*e)で
                    '各分母の計算で計算 i=e*f*d
                    h = a * (b * f + c * e)
                    ' The answer is a(bf + ce) over def. For example, -2/3 × (1/2 + 3) gives h =
                    ' -2 × 7 = -14 over i = 6. These reduce to -7/3, so mkota is "-#7/3#".
                    i = d * e * f
                    If i < 0 Then
                        h = -1 * h
                        i = -1 * i
                    End If
                    ' The search for a common divisor runs up to 1000, because a(bf + ce) can be
                    ' larger than in the earlier cases.
                    j = 1 : For j = 1 To 1000
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j

                    h = h / hasan
                    i = i / hasan
                    ' Restarts from MT61 when the reduced answer has a numerator of magnitude 50
                    ' or more, or a denominator of 50 or more.
                    If Math.Abs(h) >= 50 Or i >= 50 Then
                        GoTo MT61
                    End If

                    If i = 1 Then
                        '分子だけの時（有理数）
                        mkota(S1) = h.ToString
                    Else
                        '分数のときは約分して、必要があれば帯分数
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        mkota(S1) = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If
                    ' k from Smallbai(e, f) is used as the bracket's denominator. When k is 1, the
                    ' first working line writes b + c as a plain integer, and the answer follows
                    ' directly in slot S1 + 10.
                    k = Smallbai(e, f)
                    If k = 1 Then
                        If b + c < 0 Then
                            stkota(S1) = A1 & "×(" & (b + c).ToString & ")"
                        Else
                            stkota(S1) = A1 & "×" & (b + c).ToString
                        End If
                        stkota(S1 + 10) = mkota(S1)
                        stkota(S1 + 20) = ""
                    Else
                        ' Writes the bracket as one fraction with numerators b*k/e and c*k/f. A
                        ' negative c*k/f prints its own minus. With k = 2 in the example, this
                        ' gives "-#2/3#×#1+6/2#".
                        If c < 0 Then
                            stkota(S1) = A1 & "×#" & (b * k / e).ToString & (c * k / f).ToString & "/" & k.ToString & "#"
                        Else
                            stkota(S1) = A1 & "×#" & (b * k / e).ToString & "+" & (c * k / f).ToString & "/" & k.ToString & "#"
                        End If
                        ' Totals the bracket over k. A negative total goes inside the Í and Ì
                        ' markers after ×, with a leading minus. In the example, the total 7 gives
                        ' "-#2/3#×#7/2#".
                        If (b * k / e + c * k / f) < 0 Then
                            stkota(S1 + 10) = A1 & "×Í" & "-#" & Math.Abs(b * k / e + c * k / f).ToString & "/" & k.ToString & "#Ì"
                        Else
                            stkota(S1 + 10) = A1 & "×#" & Math.Abs(b * k / e + c * k / f).ToString & "/" & k.ToString & "#"
                        End If

                        stkota(S1 + 20) = mkota(S1)
                    End If


                ' Builds (a/d) divided by (b/e + c/f). Both terms are drawn in the same way as in
                ' case 6.
                Case 7
                    mojiretu = ""
                    MT71:
                    MT72:
                    MT73:
                    '(a/b)÷(c/d+e/f)

                    MT75:
                    '最初に(a/b)（普通の分数）をつくる
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    Else
                    End If
                    d = rnd.Next(1, 10)
                    h = a
                    i = d
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If i = 1 Then
                        GoTo MT75
                    End If
                    If i = 1 Then
                        A1 = h.ToString
                    Else
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        A1 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If
                    a = h
                    d = i
                    ' A6 holds |a/d| as a fraction. It is used later in the multiply-by-reciprocal
                    ' line, where the answer's sign is written separately.
                    A6 = "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    MT75_1:
                    b = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    Else
                    End If
                    e = rnd.Next(1, 10)
                    h = b
                    i = e
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    If i = 1 Then
                        '分子はhしかない 分母i=1
                        m = h.ToString
                        AAA = False
                    Else
                        '分子が負の場合i=1
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        m = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        AAA = True
                    End If

                    b = h
                    e = i
                    'c/f
                    c = rnd.Next(2, 6)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    Else
                    End If
                    f = rnd.Next(1, 6)
                    h = c
                    i = f
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j		' hasan は最大公約数
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    If i = 1 Then
                        If h < 0 Then
                            A4 = h.ToString
                        Else
                            A4 = "+" & h.ToString
                        End If
                        BBB = False

                    Else
                        If h < 0 Then
                            mojiretu = "-"
                            A4 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        Else
                            mojiretu = "+"
                            A4 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        End If
                        BBB = True
                    End If
                    c = h
                    f = i
                    ' Rejects a bracket that sums to zero, meaning b*f = -c*e. The bracket becomes
                    ' the divisor, so a zero sum would give a zero denominator below.
                    If b * f = -1 * (c * e) Then
                        GoTo MT75_1
                    End If

                    '各分数の代入、分数の場合は()をつける
                    If AAA = True Or BBB = True Then
                        monst(S1) = A1 & "÷Í" & m & A4 & "Ì"
                    Else
                        monst(S1) = A1 & "÷(" & m & A4 & ")"
                    End If


                    '各分子の計算で計算 h=a*e*f
                    '各分母の計算で計算 i=d*(b*f+c*e)
                    h = a * e * f
                    ' The answer is a*e*f over d(bf + ce). For example, 3/4 ÷ (-2 + 1/2) gives h =
                    ' 6 over i = 4 × (-3) = -12.
                    i = d * (b * f + c * e)
                    ' The divisor's sum can be negative, so both signs are flipped to keep i
                    ' positive. In the example, this gives -6/12, which reduces to -1/2.
                    If i < 0 Then
                        h = -1 * h
                        i = -1 * i
                    End If
                    j = 1 : For j = 1 To 100
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    '100以内の数がのこっていたら整数にして約分
                    j = 1 : For j = 1 To 10
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan

                    ' Restarts from MT71 when the reduced answer's numerator magnitude or
                    ' denominator reaches 50.
                    If Math.Abs(h) >= 50 Or i >= 50 Then
                        GoTo MT71
                    End If

                    If i = 1 Then
                        '分子だけの時（有理数）
                        mkota(S1) = h.ToString
                    Else
                        '分数のときは約分して、必要があれば帯分数
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        mkota(S1) = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If
                    ' As in case 6, k from Smallbai(e, f) puts the bracket over one denominator.
                    ' When k is 1, b + c is written as an integer divisor.
                    k = Smallbai(e, f)
                    If k = 1 Then
                        If b + c < 0 Then
                            stkota(S1) = A1 & "÷(" & (b + c).ToString & ")"
                        Else
                            stkota(S1) = A1 & "÷" & (b + c).ToString
                        End If
                        stkota(S1 + 10) = mkota(S1)
                        stkota(S1 + 20) = ""
                    Else
                        If c < 0 Then
                            stkota(S1) = A1 & "÷#" & (b * k / e).ToString & (c * k / f).ToString & "/" & k.ToString & "#"
                        Else
                            stkota(S1) = A1 & "÷#" & (b * k / e).ToString & "+" & (c * k / f).ToString & "/" & k.ToString & "#"
                        End If

                        ' The line continues after "=" with A6 times the flipped bracket, k over
                        ' the absolute total, preceded by "-" when the answer is negative. With k
                        ' = 2 in the example, it reads "#3/4#÷Í-#3/2#Ì=-#3/4#×#2/3#".
                        If (b * k / e + c * k / f) < 0 Then
                            stkota(S1 + 10) = A1 & "÷Í" & "-#" & Math.Abs(b * k / e + c * k / f).ToString & "/" & k.ToString & "#Ì"
                            ' The second working line continues with A6 times the flipped bracket,
                            ' k over the bracket total, with the sign of the answer h.
                            If h < 0 Then
                                stkota(S1 + 10) = stkota(S1 + 10) & "=" & "-" & A6 & "×#" & k.ToString & "/" & Math.Abs(b * k / e + c * k / f).ToString & "#"
                            Else
                                stkota(S1 + 10) = stkota(S1 + 10) & "=" & A6 & "×#" & k.ToString & "/" & Math.Abs(b * k / e + c * k / f).ToString & "#"
                            End If

                        Else
                            stkota(S1 + 10) = A1 & "÷#" & Math.Abs(b * k / e + c * k / f).ToString & "/" & k.ToString & "#"
                            If h < 0 Then
                                stkota(S1 + 10) = stkota(S1 + 10) & "=" & "-" & A6 & "×#" & k.ToString & "/" & Math.Abs(b * k / e + c * k / f).ToString & "#"
                            Else
                                stkota(S1 + 10) = stkota(S1 + 10) & "=" & A6 & "×#" & k.ToString & "/" & Math.Abs(b * k / e + c * k / f).ToString & "#"
                            End If

                        End If
                        stkota(S1 + 20) = mkota(S1)
                    End If

                ' Builds (b/e + c/f) divided by (a/d). The division is then shown as
                ' multiplication by the reciprocal B5.
                Case 8
                    mojiretu = ""
                    MT81:
                    MT82:
                    MT83:
                    '(c/d+e/f)÷(a/b)
                    MT85:
                    '最初に(a/b)（普通の分数）をつくる
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    Else
                    End If
                    d = rnd.Next(1, 10)
                    h = a
                    i = d
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    ' Redraws a/d until it is a true fraction. This means B5 below is never the
                    ' reciprocal of a whole number.
                    If i = 1 Then
                        GoTo MT85
                    End If
                    ' Since A1 follows ÷, a negative divisor is enclosed in parentheses, or in the
                    ' Í and Ì markers when it is a fraction.
                    If i = 1 Then
                        If h < 0 Then
                            A1 = "(" & h.ToString & ")"
                        Else
                            A1 = h.ToString
                        End If
                    Else
                        If h < 0 Then
                            mojiretu = "-"
                            A1 = "Í" & mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#Ì"
                        Else
                            mojiretu = ""
                            A1 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        End If
                    End If
                    a = h
                    d = i


                    ' B5 is the reciprocal of a/d. The sign is moved into the new numerator i, so
                    ' that h stays positive as the new denominator. For example, -2/3 becomes h =
                    ' 2 and i = -3, which gives "Í-#3/2#Ì".
                    If h < 0 Then
                        h = -1 * h
                        i = -1 * i
                    End If
                    ' If |a| reduces to 1, the reciprocal is the integer i itself, in parentheses
                    ' when negative.
                    If h = 1 Then
                        If i < 0 Then
                            B5 = "(" & i.ToString & ")"
                        Else
                            B5 = i.ToString
                        End If
                    Else
                        If i < 0 Then
                            B5 = "Í-#" & Math.Abs(i).ToString & "/" & h.ToString & "#Ì"
                        Else
                            B5 = "#" & Math.Abs(i).ToString & "/" & h.ToString & "#"
                        End If
                    End If

                    'b/e
                    b = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    Else
                    End If
                    e = rnd.Next(1, 10)
                    h = b
                    i = e
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    If i = 1 Then
                        '分子はhしかない 分母i=1
                        m = h.ToString
                        AAA = False
                    Else
                        '分子が負の場合i=1
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        m = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        AAA = True
                    End If

                    b = h
                    e = i
                    'c/f
                    c = rnd.Next(2, 6)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    Else
                    End If
                    f = rnd.Next(1, 6)
                    h = c
                    i = f
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j		' hasan は最大公約数
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    If i = 1 Then
                        If h < 0 Then
                            A4 = h.ToString
                        Else
                            A4 = "+" & h.ToString
                        End If
                        BBB = False

                    Else
                        If h < 0 Then
                            mojiretu = "-"
                            A4 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        Else
                            mojiretu = "+"
                            A4 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        End If
                        BBB = True
                    End If
                    c = h
                    f = i
                    '各分数の代入、分数の場合は()をつける
                    If AAA = True Or BBB = True Then
                        ' The bracket leads the question here. It uses Í and Ì when either term is
                        ' a fraction, followed by ÷ and A1.
                        monst(S1) = "Í" & m & A4 & "Ì÷" & A1
                    Else
                        monst(S1) = "(" & m & A4 & ")÷" & A1
                    End If

                    ' The answer is (bf + ce)d over a*e*f. Since a is nonzero, i is nonzero. For
                    ' example, (1/2 + 3) ÷ (-2/3) gives 21 over -12, which becomes -21/12 after
                    ' the flip and reduces to -7/4.
                    h = (b * f + c * e) * d
                    i = a * e * f

                    If i < 0 Then
                        h = -1 * h
                        i = -1 * i
                    End If
                    ' If the bracket sums to zero, h is 0 and every j divides it. hasan then
                    ' becomes the denominator itself when it is at most 1000, which reduces the
                    ' answer to the integer 0.
                    j = 1 : For j = 1 To 1000
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    h = h / hasan
                    i = i / hasan
                    ' Restarts from MT81 when the reduced answer's numerator magnitude or
                    ' denominator reaches 50.
                    If Math.Abs(h) >= 50 Or i >= 50 Then
                        GoTo MT81
                    End If

                    If i = 1 Then
                        '分子だけの時（有理数）
                        mkota(S1) = h.ToString
                    Else
                        '分数のときは約分して、必要があれば帯分数
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        mkota(S1) = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If
                    ' The working lines combine the bracket over k from Smallbai(e, f) and keep
                    ' "×B5" at the end. This turns the division into multiplication by the
                    ' reciprocal.
                    k = Smallbai(e, f)
                    If k = 1 Then
                        stkota(S1) = (b + c).ToString & "×" & B5
                        stkota(S1 + 10) = mkota(S1)
                        stkota(S1 + 20) = ""
                    Else
                        If c < 0 Then
                            stkota(S1) = "#" & (b * k / e).ToString & (c * k / f).ToString & "/" & k.ToString & "#×" & B5
                        Else
                            stkota(S1) = "#" & (b * k / e).ToString & "+" & (c * k / f).ToString & "/" & k.ToString & "#×" & B5
                        End If

                        If (b * k / e + c * k / f) < 0 Then
                            stkota(S1 + 10) = "-#" & Math.Abs(b * k / e + c * k / f).ToString & "/" & k.ToString & "#×" & B5
                        Else
                            stkota(S1 + 10) = "#" & Math.Abs(b * k / e + c * k / f).ToString & "/" & k.ToString & "#×" & B5
                        End If

                        stkota(S1 + 20) = mkota(S1)
                    End If
                ' Builds (b/e minus the square of c/f) divided by (a/d). The same reciprocal B5 as
                ' in case 8 is used in the working lines.
                Case 9
                    A1 = "" : A2 = "" : A3 = "" : A4 = ""
                    MT91:
                    MT92:
                    MT93:
                    '「a/b」（c/d-e/fの2乗）
                    MT95:
                    '最初に（a/b)（普通の分数）をつくる
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If

                    d = rnd.Next(1, 10)
                    h = a
                    i = d
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If i = 1 Then
                        GoTo MT95
                    End If
                    If i = 1 And h = 1 Then
                        h = -1
                    End If
                    If i = 1 Then
                        If h < 0 Then
                            A1 = "(" & h.ToString & ")"
                        Else
                            A1 = h.ToString
                        End If
                    Else
                        If h < 0 Then
                            mojiretu = "-"
                            A1 = "Í" & mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#Ì"
                        Else
                            mojiretu = ""
                            A1 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        End If
                    End If
                    a = h
                    d = i

                    ' Same reciprocal construction as in case 8. The sign moves into the numerator
                    ' i and h is kept positive, with an integer B5 when |a| reduces to 1.
                    If h < 0 Then
                        h = -1 * h
                        i = -1 * i
                    End If
                    If h = 1 Then
                        If i < 0 Then
                            B5 = "(" & i.ToString & ")"
                        Else
                            B5 = i.ToString
                        End If
                    Else
                        If i < 0 Then
                            B5 = "Í-#" & Math.Abs(i).ToString & "/" & h.ToString & "#Ì"
                        Else
                            B5 = "#" & Math.Abs(i).ToString & "/" & h.ToString & "#"
                        End If
                    End If

                    'b/e
                    b = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    e = rnd.Next(1, 10)
                    h = b
                    i = e
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j		' hasan は最大公約数
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    ' m opens the bracket, so a positive value gets no sign. AAA records whether
                    ' it is a fraction.
                    If i = 1 Then
                        '分子はhしかない 分母i=1
                        m = h.ToString
                        AAA = False
                    Else
                        '分子が負の場合i=1
                        If h < 0 Then
                            mojiretu = "-"
                            m = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        Else
                            mojiretu = ""
                            m = "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        End If
                        AAA = True
                    End If

                    b = h
                    e = i
                    'c/f
                    c = rnd.Next(2, 6)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    f = rnd.Next(1, 6)
                    h = c
                    i = f
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j		' hasan は最大公約数
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    ' A4 is the squared term. An integer ends in "^", with parentheses when
                    ' negative. A fraction is enclosed in Í and Ì and followed by Ò, with the
                    ' minus inside when negative. The "-" before it in the question supplies the
                    ' subtraction, so A4 itself carries no "+".
                    If i = 1 Then
                        If h < 0 Then
                            A4 = "(" & h.ToString & ")^"
                        Else
                            A4 = h.ToString & "^"
                        End If

                        BBB = False

                    Else
                        If h < 0 Then
                            mojiretu = "-"
                            A4 = "Í" & mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#ÌÒ"
                        Else
                            mojiretu = "+"
                            A4 = "Í#" & Math.Abs(h).ToString & "/" & i.ToString & "#ÌÒ"
                        End If
                        BBB = True
                    End If
                    c = h
                    f = i
                    '各分数の代入
                    If AAA = True Or BBB = True Then
                        ' When either term is a fraction, the bracket uses Ú and Ù in place of the
                        ' braces used for integer-only contents.
                        monst(S1) = "Ú" & m & "-" & A4 & "Ù÷" & A1
                    Else
                        monst(S1) = "{" & m & "-" & A4 & "}÷" & A1
                    End If

                    ' The answer is (b*f*f - e*c*c)d over e*f*f*a. For example, (1/2 - (-2)²) ÷
                    ' (2/3) gives h = (1 - 8) × 3 = -21 over i = 4, which is -21/4.
                    h = (b * f * f - e * c * c) * d
                    i = e * f * f * a

                    If i < 0 Then
                        h = -1 * h
                        i = -1 * i
                    End If
                    j = 1 : For j = 1 To 100
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan

                    '約分1~10までのすべての数でする
                    j = 1 : For j = 1 To 10
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan

                    ' Restarts from MT91 when the reduced answer's numerator magnitude or
                    ' denominator reaches 50.
                    If Math.Abs(h) >= 50 Or i >= 50 Then
                        GoTo MT91
                    End If

                    If i = 1 Then
                        '分子だけの時（有理数）
                        mkota(S1) = h.ToString
                    Else
                        '分数のときは約分して、必要があれば帯分数
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        mkota(S1) = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If
                    'First kota(S1) と同様、約分するがないかも
                    k = Smallbai(e, f * f)
                    ' k from Smallbai(e, f * f) is the shared denominator for b/e and c squared
                    ' over f squared. With k = 2 in the example, the first working line is
                    ' "#1-8/2#×#3/2#" and the next is "-#7/2#×#3/2#".
                    If k = 1 Then
                        stkota(S1) = "(" & b.ToString & "-" & (c * c).ToString & ")×" & B5
                        stkota(S1 + 10) = (b - c * c).ToString & "×" & B5
                        stkota(S1 + 20) = mkota(S1)
                    Else
                        stkota(S1) = "#" & (b * k / e).ToString & "-" & (c * c * k / (f * f)).ToString & "/" & k.ToString & "#×" & B5
                        If (b * k / e - c * c * k / (f * f)) < 0 Then
                            stkota(S1 + 10) = "-#" & Math.Abs(b * k / e - c * c * k / (f * f)).ToString & "/" & k.ToString & "#×" & B5
                        Else
                            stkota(S1 + 10) = "#" & Math.Abs(b * k / e - c * c * k / (f * f)).ToString & "/" & k.ToString & "#×" & B5
                        End If

                        stkota(S1 + 20) = mkota(S1)
                    End If
                ' Same construction as case 9, but the bracket is multiplied by a/d. No reciprocal
                ' is needed, and the working lines end in "×A1".
                Case 10
                    A1 = "" : A2 = "" : A3 = "" : A4 = ""
                    MT101:
                    MT102:
                    MT103:
                    '「a/b」*(c/d-e/fの2乗）
                    MT105:
                    '最初に（a/b)（普通の分数）をつくる
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If

                    d = rnd.Next(1, 10)
                    h = a
                    i = d
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If i = 1 Then
                        GoTo MT105
                    End If
                    If i = 1 And h = 1 Then
                        h = -1
                    End If
                    If i = 1 Then
                        If h < 0 Then
                            A1 = "(" & h.ToString & ")"
                        Else
                            A1 = h.ToString
                        End If
                    Else
                        If h < 0 Then
                            mojiretu = "-"
                            A1 = "Í" & mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#Ì"
                        Else
                            mojiretu = ""
                            A1 = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        End If
                    End If
                    a = h
                    d = i


                    'b/e
                    b = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    e = rnd.Next(1, 10)
                    h = b
                    i = e
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j		' hasan は最大公約数
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    If i = 1 Then
                        '分子はhしかない 分母i=1
                        m = h.ToString
                        AAA = False
                    Else
                        '分子が負の場合i=1
                        If h < 0 Then
                            mojiretu = "-"
                            m = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        Else
                            mojiretu = ""
                            m = "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                        End If
                        AAA = True
                    End If

                    b = h
                    e = i
                    'c/f
                    c = rnd.Next(2, 6)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    f = rnd.Next(1, 6)
                    h = c
                    i = f
                    j = 1 : For j = 1 To 20
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j		' hasan は最大公約数
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan
                    If h = 1 And i = 1 Then
                        h = -1
                    End If
                    If i = 1 Then
                        If h < 0 Then
                            A4 = "(" & h.ToString & ")^"
                        Else
                            A4 = h.ToString & "^"
                        End If

                        BBB = False

                    Else
                        If h < 0 Then
                            mojiretu = "-"
                            A4 = "Í" & mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#ÌÒ"
                        Else
                            mojiretu = "+"
                            A4 = "Í#" & Math.Abs(h).ToString & "/" & i.ToString & "#ÌÒ"
                        End If
                        BBB = True
                    End If
                    c = h
                    f = i
                    '各分数の代入
                    If AAA = True Or BBB = True Then
                        ' The question puts the squared-difference bracket first, in Ú and Ù or in
                        ' braces, followed by ×A1.
                        monst(S1) = "Ú" & m & "-" & A4 & "Ù×" & A1
                    Else
                        monst(S1) = "{" & m & "-" & A4 & "}×" & A1
                    End If

                    ' The answer is (b*f*f - e*c*c)a over e*f*f*d, and the sign flip keeps the
                    ' denominator positive. For example, (1/2 - 4) × (2/3) gives -14 over 6, which
                    ' reduces to -7/3.
                    h = (b * f * f - e * c * c) * a
                    i = e * f * f * d
                    If i < 0 Then
                        h = -1 * h
                        i = -1 * i
                    End If
                    j = 1 : For j = 1 To 100
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan

                    '約分1~10までのすべての数でする
                    j = 1 : For j = 1 To 10
                        If h Mod j = 0 And i Mod j = 0 Then
                            hasan = j
                        End If
                    Next j
                    h = h / hasan
                    i = i / hasan

                    If Math.Abs(h) >= 50 Or i >= 50 Then
                        GoTo MT101
                    End If

                    If i = 1 Then
                        '分子だけの時（有理数）
                        mkota(S1) = h.ToString
                    Else
                        '分数のときは約分して、必要があれば帯分数
                        If h < 0 Then
                            mojiretu = "-"
                        Else
                            mojiretu = ""
                        End If
                        mkota(S1) = mojiretu & "#" & Math.Abs(h).ToString & "/" & i.ToString & "#"
                    End If
                    'First kota(S1) と同様、約分するがないかも
                    k = Smallbai(e, f * f)
                    ' When k is 1, the bracket is written as the integer b minus c squared.
                    ' Otherwise both terms are scaled by k over their own denominators. The answer
                    ' always goes to stkota(S1 + 20) in this case.
                    If k = 1 Then
                        stkota(S1) = "(" & b.ToString & "-" & (c * c).ToString & ")×" & A1
                        stkota(S1 + 10) = (b - c * c).ToString & "×" & A1
                        stkota(S1 + 20) = mkota(S1)
                    Else
                        stkota(S1) = "#" & (b * k / e).ToString & "-" & (c * c * k / (f * f)).ToString & "/" & k.ToString & "#×" & A1
                        If (b * k / e - c * c * k / (f * f)) < 0 Then
                            stkota(S1 + 10) = "-#" & Math.Abs(b * k / e - c * c * k / (f * f)).ToString & "/" & k.ToString & "#×" & A1
                        Else
                            stkota(S1 + 10) = "#" & Math.Abs(b * k / e - c * c * k / (f * f)).ToString & "/" & k.ToString & "#×" & A1
                        End If

                        stkota(S1 + 20) = mkota(S1)
                    End If
            End Select

        Next S1
        ' Draws the heading at the top-left origin, at size 15.
        Gyou2(0, 0, monst(0), 15)

        ' Problem kh is drawn at y = 55 × kh, from 55 for the first to 550 for the tenth, each
        ' prefixed with its number in parentheses.
        For kh As Integer = 1 To 10
            ' When RadioButton5 is checked, each question is drawn with "=" and its answer from
            ' mkota. Otherwise only the question appears.
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (kh - 1) + 55, "(" & kh.ToString & ") " & monst(kh) & "=" & mkota(kh), 15)
            Else
                Gyou2(0, 55 * (kh - 1) + 55, "(" & kh.ToString & ") " & monst(kh), 15)
            End If
        Next kh
        ' Assigns img to PictureBox1 only after all text has been drawn, so the box shows the
        ' finished worksheet.
        PictureBox1.Image = img
    End Sub

End Class
