' Builds a sheet of ten random signed-integer arithmetic exercises under a fixed heading and shows
' it in the form's picture box. For each slot i from 1 to 10, Mon5 fills three parallel stores:
' monst(i) holds the problem text, mkota(i) the final answer, and stkota(i), stkota(i+10) and
' stkota(i+20) hold up to three worked-step strings. Each slot has its own fixed expression shape,
' so only the numbers change between runs. Operands are drawn so that bracket sums are nonzero and
' every division except slot 3's comes out exact; slot 3 reduces its quotient to a fraction. Once
' all slots are filled, the heading and each problem line are passed to Gyou2, answers are
' appended only when RadioButton5 is checked, and img is assigned to PictureBox1.
Partial Public Class Form31
    Public Sub Mon5()
        ' a to d and kk hold the current slot's random operands, e, f, h and k hold sums and the
        ' reduced fraction, and j is the divisor loop counter. The String variables are reused
        ' across slots, and each case sets the ones it reads before reading them.
        Dim a, b, c, d, e, f, h, k, j, kk As Integer
        Dim ax, bx, cx, dx, ex, fx, gx, kx As String
        syoki()
        miti(1) = 1
        ax = "" : bx = ""
        '白でクリア
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        ' Slot 0 holds the heading, which is drawn separately at the top. Problem slots run from 1
        ' to 10, so the step entries at i+10 and i+20 use stkota indices 11 to 30.
        monst(0) = "次の計算をしなさい。"
        ' Each pass builds one problem, and the slot number picks the shape, so the sheet always
        ' holds the same ten shapes in the same order.
        For i As Integer = 1 To 10
            Select Case i
                Case 1
                    '(a+b)(c+d)
                    a = rnd.Next(2, 10)
                    ' Next(2, 10) yields 2 to 9, and the Next(0, 2) coin flip negates the value
                    ' half the time, so each operand here is ±2 to ±9.
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    ax = a.ToString
                    ' Redrawing b while |b| equals |a| rules out b = -a, so a+b is never zero. It
                    ' also rules out b = a.
                    Do
                        b = rnd.Next(2, 10)
                        If rnd.Next(0, 2) < 1 Then
                            b = -1 * b
                        End If
                        bx = b.ToString
                    Loop Until Math.Abs(a) <> Math.Abs(b)
                    c = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    cx = c.ToString
                    ' The same rule keeps c+d nonzero, which matters in slot 3, where c+d becomes
                    ' a divisor.
                    Do
                        d = rnd.Next(2, 10)
                        If rnd.Next(0, 2) < 1 Then
                            d = -1 * d
                        End If
                        dx = d.ToString
                    Loop Until Math.Abs(d) <> Math.Abs(c)
                    ' A negative b carries its own minus sign, so "+" is written only for a
                    ' positive b. For example, a=3 and b=-5 give "(3-5)×".
                    If b < 0 Then
                        monst(i) = "(" & ax & bx & ")×"
                    Else
                        monst(i) = "(" & ax & "+" & bx & ")×"
                    End If
                    e = a + b
                    If d < 0 Then
                        monst(i) = monst(i) & "(" & cx & dx & ")"
                    Else
                        monst(i) = monst(i) & "(" & cx & "+" & dx & ")"
                    End If
                    ' The answer is (a+b)(c+d). For example, a=3, b=-5, c=-4, d=7 shows
                    ' "(3-5)×(-4+7)", the step "(-2)×3" and the answer -6. Negative sums are
                    ' bracketed in the step text.
                    mkota(i) = e * (c + d).ToString
                    If a + b < 0 Then
                        ax = "(" & (a + b).ToString & ")"
                    Else
                        ax = (a + b).ToString
                    End If
                    If c + d < 0 Then
                        cx = "(" & (c + d).ToString & ")"
                    Else
                        cx = (c + d).ToString
                    End If
                    stkota(i) = ax & "×" & cx
                    stkota(i + 10) = mkota(i)
                    ' Only one intermediate step exists for this shape, so the third step entry is
                    ' left empty.
                    stkota(i + 20) = ""
                Case 2
                    '(a+b)(c+d^2)
                    a = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    ax = a.ToString
                    Do
                        b = rnd.Next(2, 10)
                        If rnd.Next(0, 2) < 1 Then
                            b = -1 * b
                        End If

                        bx = b.ToString
                    Loop Until Math.Abs(a) <> Math.Abs(b)
                    c = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    cx = c.ToString
                    Do
                        d = rnd.Next(2, 10)
                        If rnd.Next(0, 2) < 1 Then
                            d = -1 * d
                        End If
                        dx = d.ToString
                    Loop Until Math.Abs(d) <> Math.Abs(c)
                    ' ax is reused here. It first holds the bracket text "(a+b)×", and later the
                    ' bare sum a+b followed by ×.
                    If b < 0 Then
                        ax = "(" & ax & bx & ")×"
                    Else
                        ax = "(" & ax & "+" & bx & ")×"
                    End If
                    e = a + b
                    ' The "^" after d's digits marks that d is squared, and d's sign serves as the
                    ' operator, so the answer is c-d² for a negative d and c+d² for a positive d.
                    ' For example, a=2, b=5, c=3, d=-4 shows "(2+5)×(3-4^)", the steps "7×(3-16)"
                    ' and "7×(-13)", and the answer -91.
                    If d < 0 Then
                        monst(i) = ax & "(" & cx & dx & "^)"
                        ax = (a + b).ToString & "×"
                        mkota(i) = e * (c - d * d).ToString
                        stkota(i) = ax & "(" & cx & "-" & (d * d).ToString & ")"
                        ' A negative bracket value is wrapped in parentheses after ×, so the
                        ' second step never shows "×-".
                        If c - d * d < 0 Then
                            stkota(i + 10) = ax & "(" & (c - d * d).ToString & ")"
                        Else
                            stkota(i + 10) = ax & (c - d * d).ToString
                        End If
                        stkota(i + 20) = mkota(i)
                    Else
                        monst(i) = ax & "(" & cx & "+" & dx & "^)"
                        ax = (a + b).ToString & "×"
                        mkota(i) = e * (c + d * d).ToString
                        stkota(i) = ax & "(" & cx & "+" & (d * d).ToString & ")"
                        If (c + d * d) < 0 Then
                            stkota(i + 10) = ax & "(" & (c + d * d).ToString & ")"
                        Else
                            stkota(i + 10) = ax & (c + d * d).ToString
                        End If
                        stkota(i + 20) = mkota(i)
                    End If
                Case 3
                    '(a+b)÷(c+d)
                    a = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    ax = a.ToString
                    Do
                        b = rnd.Next(2, 10)
                        If rnd.Next(0, 2) < 1 Then
                            b = -1 * b
                        End If
                        bx = b.ToString
                    Loop Until Math.Abs(a) <> Math.Abs(b)
                    c = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    cx = c.ToString
                    Do
                        d = rnd.Next(2, 10)
                        If rnd.Next(0, 2) < 1 Then
                            d = -1 * d
                        End If
                        dx = d.ToString
                    Loop Until Math.Abs(d) <> Math.Abs(c)
                    If b < 0 Then
                        fx = "(" & ax & bx & ")÷"
                    Else
                        fx = "(" & ax & "+" & bx & ")÷"
                    End If
                    e = a + b
                    If d < 0 Then
                        monst(i) = fx & "(" & cx & dx & ")"
                    Else
                        monst(i) = fx & "(" & cx & "+" & dx & ")"
                    End If
                    ' f starts as the numerator a+b and h as the denominator c+d. Both are nonzero
                    ' because of the redraw loops.
                    f = e
                    h = c + d
                    ' Moving the sign to the numerator keeps the denominator positive, so any
                    ' minus appears only in front of the fraction.
                    If h < 0 Then
                        f = -1 * f
                        h = -1 * h
                    End If
                    ' Both values are at most 18 in size, so the last j from 1 to 20 that divides
                    ' both is their greatest common divisor. Mod gives 0 for a divisor even when f
                    ' is negative. j = 1 always qualifies, so k ends at 1 or more.
                    For j = 1 To 20
                        If f Mod j = 0 And h Mod j = 0 Then
                            k = j
                        End If
                    Next
                    ' k divides both values exactly, so storing the quotients back into Integer
                    ' loses nothing.
                    f = f / k
                    h = h / k
                    ' A denominator of 1 gives a whole-number answer. Otherwise the answer is
                    ' |f|/h wrapped in "#" markers, with any minus sign placed outside. For
                    ' example, a=7, b=-3, c=-9, d=3 gives 4 and -6, which become -4 and 6; k = 2,
                    ' so the answer is "-#2/3#".
                    If h = 1 Then
                        mkota(i) = f.ToString
                    Else
                        If f < 0 Then
                            gx = "-"
                        Else
                            gx = ""
                        End If
                        mkota(i) = gx & "#" & (Math.Abs(f)).ToString & "/" & h.ToString & "#"
                    End If
                    If c + d < 0 Then
                        cx = "(" & (c + d).ToString & ")"
                    Else
                        cx = (c + d).ToString
                    End If
                    ' The single step shows the two sums, for example "4÷(-6)", and the reduced
                    ' answer fills the second step.
                    stkota(i) = (a + b).ToString & "÷" & cx
                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""

                Case 4
                    '(a+b)c+d
                    a = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    ax = a.ToString
                    Do
                        b = rnd.Next(2, 10)
                        If rnd.Next(0, 2) < 1 Then
                            b = -1 * b
                        End If
                        bx = b.ToString
                    Loop Until Math.Abs(a) <> Math.Abs(b)
                    c = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    cx = c.ToString
                    Do
                        d = rnd.Next(2, 10)
                        If rnd.Next(0, 2) < 1 Then
                            d = -1 * d
                        End If
                        dx = d.ToString
                    Loop Until Math.Abs(d) <> Math.Abs(c)
                    If b < 0 Then
                        fx = "(" & ax & bx & ")×"
                    Else
                        fx = "(" & ax & "+" & bx & ")×"
                    End If
                    e = a + b
                    ' c follows × and needs brackets when negative, both in the problem and in the
                    ' first step.
                    If c < 0 Then
                        fx = fx & "(" & cx & ")"
                        stkota(i) = (a + b).ToString & "×(" & cx & ")"
                    Else
                        fx = fx & cx
                        stkota(i) = (a + b).ToString & "×" & cx
                    End If


                    ' d is added last without brackets, so its own minus acts as the operator. For
                    ' example, a=-6, b=2, c=3, d=-5 shows "(-6+2)×3-5", the steps "-4×3-5" and
                    ' "-12-5", and the answer -17.
                    If d < 0 Then
                        monst(i) = fx & dx
                        stkota(i) = stkota(i) & dx
                        stkota(i + 10) = ((a + b) * c).ToString & dx
                    Else
                        monst(i) = fx & "+" & dx
                        stkota(i) = stkota(i) & "+" & dx
                        stkota(i + 10) = ((a + b) * c).ToString & "+" & dx
                    End If
                    mkota(i) = (e * c + d).ToString
                    stkota(i + 20) = mkota(i)
                Case 5
                    '(a^2+b)(c)
                    ax = "" : bx = "" : cx = "" : dx = ""
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    ' Next(1, 10) can return 1, and forcing it to -1 means the base is never +1,
                    ' while -1 stays possible. A negative base is bracketed before "^" so that the
                    ' square applies to the sign as well.
                    If a = 1 Then
                        a = -1
                    End If
                    If a < 0 Then
                        ax = "(" & a.ToString & ")^"
                    Else
                        ax = a.ToString & "^"
                    End If
                    b = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    If b < 0 Then
                        bx = b.ToString
                    Else
                        bx = "+" & b.ToString
                    End If
                    ' c is drawn as 2 to 9, differing from |b|, before its sign is chosen, so |b|
                    ' and |c| always differ.
                    Do
                        c = rnd.Next(2, 10)
                    Loop Until Math.Abs(b) <> c
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    If c < 0 Then
                        cx = "(" & c.ToString & ")"
                    Else
                        cx = c.ToString
                    End If
                    ' The expression is a² + b×c, with b's sign as the operator. For example,
                    ' a=-3, b=4, c=-5 shows "(-3)^+4×(-5)", the step "9-20" and the answer -11.
                    monst(i) = ax & bx & "×" & cx
                    mkota(i) = (a * a + b * c).ToString
                    If b * c < 0 Then
                        stkota(i) = (a * a).ToString & (b * c).ToString
                    Else
                        stkota(i) = (a * a).ToString & "+" & (b * c).ToString
                    End If
                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""
                Case 6
                    '(a^2)(b^2)-c
                    ax = "" : bx = "" : cx = "" : dx = ""
                    ' Bases are limited to 1 to 5 in size, and |a| differs from b, so a²b² is at
                    ' most 25×16 = 400.
                    a = rnd.Next(1, 6)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    If a = 1 Then
                        a = -1
                    End If
                    If a < 0 Then
                        ax = "(" & a.ToString & ")^"
                    Else
                        ax = a.ToString & "^"
                    End If
                    Do
                        b = rnd.Next(2, 6)
                    Loop Until Math.Abs(a) <> b
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    If b < 0 Then
                        bx = "(" & b.ToString & ")^"
                    Else
                        bx = b.ToString & "^"
                    End If
                    c = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    If c < 0 Then
                        cx = "(" & c.ToString & ")"
                    Else
                        cx = c.ToString
                    End If
                    ' A coin flip chooses between subtracting and adding c, and c keeps its
                    ' brackets in every step. For example, a=-2, b=3, c=-4 with subtraction shows
                    ' "(-2)^×3^-(-4)", the steps "4×9-(-4)" and "36-(-4)", and the answer 40.
                    If rnd.Next(0, 2) < 1 Then
                        monst(i) = ax & "×" & bx & "-" & cx
                        mkota(i) = (a * a * b * b - c).ToString
                        stkota(i) = (a * a).ToString & "×" & (b * b).ToString & "-" & cx
                        stkota(i + 10) = (a * a * b * b).ToString & "-" & cx
                    Else
                        monst(i) = ax & "×" & bx & "+" & cx
                        mkota(i) = (a * a * b * b + c).ToString
                        stkota(i) = (a * a).ToString & "×" & (b * b).ToString & "+" & cx
                        stkota(i + 10) = (a * a * b * b).ToString & "+" & cx
                    End If

                    stkota(i + 20) = mkota(i)
                Case 7
                    '(a^2)+-(b^2)
                    ax = "" : bx = "" : cx = "" : dx = ""
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    If a = 1 Then
                        a = -1
                    End If
                    ' a is the leading term, so its minus is not bracketed. b and the squared c
                    ' are bracketed when negative.
                    ax = a.ToString
                    Do
                        b = rnd.Next(2, 10)
                    Loop Until Math.Abs(a) <> b
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    If b < 0 Then
                        bx = "(" & b.ToString & ")"
                    Else
                        bx = b.ToString
                    End If
                    c = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    If c < 0 Then
                        cx = "(" & c.ToString & ")^"
                    Else
                        cx = c.ToString & "^"
                    End If
                    ' The "+" or "-" between the two terms is always written out, even when a×b is
                    ' negative. For example, a=-3, b=4, c=-5 with subtraction shows "-3×4-(-5)^",
                    ' the step "-12-25" and the answer -37.
                    If rnd.Next(0, 2) < 1 Then
                        monst(i) = ax & "×" & bx & "-" & cx
                        mkota(i) = (a * b - c * c).ToString
                        stkota(i) = (a * b).ToString & "-" & (c * c).ToString
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""
                    Else
                        monst(i) = ax & "×" & bx & "+" & cx
                        mkota(i) = (a * b + c * c).ToString
                        stkota(i) = (a * b).ToString & "+" & (c * c).ToString
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""
                    End If
                Case 8
                    '(a^3)÷(b^2)-c
                    ax = "" : bx = "" : cx = "" : dx = ""
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    If a = 1 Then
                        a = -1
                    End If
                    ax = a.ToString
                    Do
                        b = rnd.Next(2, 10)
                    Loop Until Math.Abs(a) <> b
                    ' The dividend d is built as a×b before b gets its random sign, so d÷b is
                    ' always exactly ±a. The "/" result is a Double but prints as a whole number.
                    d = a * b
                    If d < 0 Then
                        ex = "(" & d.ToString & ")"
                    Else
                        ex = d.ToString
                    End If
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    If b < 0 Then
                        bx = "(" & b.ToString & ")"
                    Else
                        bx = b.ToString
                    End If
                    c = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    If c < 0 Then
                        cx = "(" & c.ToString & ")^"
                    Else
                        cx = c.ToString & "^"
                    End If
                    ' For example, a=4 and b=3 give d=12. If b turns to -3 and c=-2 with
                    ' subtraction, the text is "12÷(-3)-(-2)^", the step "-4-4" and the answer -8.
                    If rnd.Next(0, 2) < 1 Then
                        monst(i) = ex & "÷" & bx & "-" & cx
                        mkota(i) = ((d / b) - c * c).ToString
                        stkota(i) = (d / b).ToString & "-" & (c * c).ToString
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""
                    Else
                        monst(i) = ex & "÷" & bx & "+" & cx
                        mkota(i) = ((d / b) + c * c).ToString
                        stkota(i) = (d / b).ToString & "+" & (c * c).ToString
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""
                    End If
                Case 9
                    '(a^2)(b)-c÷d
                    ax = "" : bx = "" : cx = "" : dx = ""
                    a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    If a = 1 Then
                        a = -1
                    End If
                    ax = a.ToString
                    Do
                        b = rnd.Next(2, 10)
                    Loop Until Math.Abs(a) <> b
                    If rnd.Next(0, 2) < 1 Then
                        b = -1 * b
                    End If
                    If b < 0 Then
                        bx = "(" & b.ToString & ")"
                    Else
                        bx = b.ToString
                    End If
                    ' kk is the intended quotient. d is later built as c×kk, so d÷c is exactly kk
                    ' and the "/" result is whole.
                    kk = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        kk = -1 * kk
                    End If
                    c = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        c = -1 * c
                    End If
                    If c < 0 Then
                        cx = "(" & c.ToString & ")"
                    Else
                        cx = c.ToString
                    End If
                    d = c * kk
                    If d < 0 Then
                        ex = "(" & d.ToString & ")"
                    Else
                        ex = d.ToString
                    End If
                    If rnd.Next(0, 2) < 1 Then
                        monst(i) = ax & "×" & bx & "-" & ex & "÷" & cx
                        mkota(i) = ((a * b) - (d / c)).ToString
                        ' In the subtracting branch, the step writes the negated quotient with its
                        ' own sign and adds "+" when it is not negative. For example, a=5, b=-2,
                        ' c=3, kk=-4 gives "5×(-2)-(-12)÷3", the step "-10+4" and the answer -6.
                        If -1 * (d / c) < 0 Then
                            stkota(i) = (a * b).ToString & (-1 * (d / c)).ToString
                        Else
                            stkota(i) = (a * b).ToString & "+" & (-1 * (d / c)).ToString
                        End If
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""
                    Else
                        monst(i) = ax & "×" & bx & "+" & ex & "÷" & cx
                        mkota(i) = ((a * b) + (d / c)).ToString
                        If (d / c) < 0 Then
                            stkota(i) = (a * b).ToString & (d / c).ToString
                        Else
                            stkota(i) = (a * b).ToString & "+" & (d / c).ToString
                        End If
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""
                    End If
                Case 10
                    '{a-(b-c)d}÷k
                    ax = "" : bx = "" : cx = "" : dx = ""
                    ' kk is the final divisor. a, b and c are all nonzero multiples of it, so the
                    ' brace total always divides exactly.
                    kk = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        kk = -1 * kk
                    End If
                    If kk < 0 Then
                        kx = "(" & kk.ToString & ")"
                    Else
                        kx = kk.ToString
                    End If
                    a = kk * rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        a = -1 * a
                    End If
                    ax = a.ToString
                    ' b and c are taken as absolute values, so "(b-c)" needs no inner brackets.
                    ' The redraw keeps b-c nonzero.
                    b = Math.Abs(kk * rnd.Next(1, 10))
                    Do
                        c = Math.Abs(kk * rnd.Next(1, 10))
                    Loop Until b <> c
                    bx = b.ToString
                    cx = c.ToString
                    d = rnd.Next(2, 10)
                    If rnd.Next(0, 2) < 1 Then
                        d = -1 * d
                    End If
                    If d < 0 Then
                        dx = "(" & d.ToString & ")"
                    Else
                        dx = d.ToString
                    End If

                    Select Case 2
                        Case 0
                            monst(i) = "{" & ax & "-(" & bx & "-" & cx & ")×" & dx & "}÷" & kx
                            mkota(i) = ((a - (b - c) * d) / kk).ToString
                            If -1 * (b - c) * d < 0 Then
                                stkota(i + 10) = "(" & ax & (-1 * (b - c) * d).ToString & ")÷" & kx
                                stkota(i + 20) = mkota(i)
                            Else
                                stkota(i + 10) = "(" & ax & "+" & (-1 * (b - c) * d).ToString & ")÷" & kx
                                stkota(i + 20) = mkota(i)
                            End If
                        Case 1
                            monst(i) = "{" & ax & "-" & dx & "×(" & bx & "-" & cx & ")}÷" & kx
                            mkota(i) = ((a - (b - c) * d) / kk).ToString
                            If -1 * (b - c) * d < 0 Then
                                stkota(i + 10) = "(" & ax & (-1 * (b - c) * d).ToString & ")÷" & kx
                                stkota(i + 20) = mkota(i)
                            Else
                                stkota(i + 10) = "(" & ax & "+" & (-1 * (b - c) * d).ToString & ")÷" & kx
                                stkota(i + 20) = mkota(i)
                            End If
                        Case 2
                            ' A negative a supplies its own minus, and a positive a gets an
                            ' explicit "+". For example, kk=-3, a=-12, b=6, c=15, d=2 shows
                            ' "{2×(6-15)-12}÷(-3)", the step "(-18-12)÷(-3)" and the answer 10.
                            If a < 0 Then
                                monst(i) = "{" & dx & "×(" & bx & "-" & cx & ")" & ax & "}÷" & kx
                                mkota(i) = (((b - c) * d + a) / kk).ToString
                                stkota(i + 10) = "(" & ((b - c) * d).ToString & a.ToString & ")÷" & kx
                                stkota(i + 20) = mkota(i)
                            Else
                                monst(i) = "{" & dx & "×(" & bx & "-" & cx & ")+" & ax & "}÷" & kx
                                mkota(i) = (((b - c) * d + a) / kk).ToString
                                stkota(i + 10) = "(" & ((b - c) * d).ToString & "+" & a.ToString & ")÷" & kx
                                stkota(i + 20) = mkota(i)
                            End If
                    End Select
            End Select
        Next i

        ' The heading is passed to Gyou2 at 0, 0 with 15 as the last argument, while the problem
        ' lines use 20.
        Gyou2(0, 0, monst(0), 15)

        ' Line i is passed at a y of 55×i, so the ten lines run from 55 to 550. When RadioButton5
        ' is checked, each line also gets "=" and mkota(i). The stkota step entries are not read
        ' in this method.
        For i As Integer = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i) & "=" & mkota(i), 20)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 20)
            End If
        Next i
        ' img is assigned to the picture box only after every line has been passed to Gyou2.
        PictureBox1.Image = img

    End Sub

End Class
