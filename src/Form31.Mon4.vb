' Builds a worksheet of ten signed-integer problems that mix the four operations, with a
' step-by-step working and an answer for each, then draws it. mon4 first calls syoki and paints
' the canvas white. It then loops, drawing three random ±1 sign flags e, f and h and throwing away
' any pass where all three are positive. Each accepted pass fills slot mon (1 to 10) using the
' template chosen by Select Case: the problem text goes in monst(mon), the final answer in
' mkota(mon), and working steps in stkota(mon), stkota(mon + 10) and stkota(mon + 20), where an
' empty string marks a step that is left out. After slot 10, Gyou2 draws the heading from monst(0)
' and one row per problem, and img is shown in PictureBox1.
Partial Public Class Form31
#Region "四則混合"
    '四則混合
    Public Sub mon4()
        '初期化
        syoki()

        miti(1) = 1
        ' Paints a 600×610 white area from the origin over g, so anything drawn earlier is covered
        ' before the new rows go down at y = 0 to 550.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        ' Scratch integers shared by every template. a to d are magnitudes, e, f, h and i are ±1
        ' sign flags, j and m hold an answer or a numerator and denominator, k and l are divisor
        ' sizes, and n is a common factor. Each case sets the variables it reads before it uses
        ' them.
        Dim a, b, c, d, e, f, h, i, j, k, l, m, n As Integer
        ' Signed operand texts. A negative value is wrapped in parentheses wherever it follows an
        ' operator, so a run such as "+-3" never appears.
        Dim text1, text2, text3, text4 As String
        text1 = ""
        text2 = ""
        text3 = ""
        text4 = ""
        ' Slot 0 holds the heading, which is drawn above the ten problems at the end.
        monst(0) = "次の計算をしなさい。"
        ' lo is reused. Here it flags a rejected sign draw; cases 3, 4, 8 and 9 also use it as a
        ' retry flag for their own loops, which is why it is reset at the top of every pass.
        Dim lo As Boolean

        ' mon is the next slot to fill and also picks the template, so problem n always has the
        ' same shape.
        Dim mon As Integer = 1
        Do
            lo = False
            ' rnd.Next(0, 2) returns 0 or 1, so each flag is -1 or +1 with equal odds.
            If rnd.Next(0, 2) < 1 Then
                e = 1
            Else
                e = -1
            End If
            If rnd.Next(0, 2) < 1 Then
                f = 1
            Else
                f = -1
            End If
            If rnd.Next(0, 2) < 1 Then
                h = 1
            Else
                h = -1
            End If

            ' All three flags positive rejects the pass without advancing mon, so every stored
            ' problem has at least one negative flag among e, f and h. On average one pass in
            ' eight is discarded.
            If e = 1 And f = 1 And h = 1 Then
                lo = True
            End If

            If lo = False Then

                Select Case mon
                    Case 1
                        ' Case 1 is a ± b × c with magnitudes 1 to 9. For example, e=-1, a=3, f=1,
                        ' b=4, h=-1, c=2 gives "-3+4×(-2)", the step "-3-8" and the answer -11.
                        a = rnd.Next(1, 10)
                        b = rnd.Next(1, 10)
                        c = rnd.Next(1, 10)
                        text1 = (a * e).ToString
                        If b * f < 0 Then
                            text2 = (b * f).ToString
                        Else
                            ' text2 is joined straight onto text1 with no operator between them,
                            ' so a positive value needs an explicit plus.
                            text2 = "+" & (b * f).ToString
                        End If

                        If c * h < 0 Then
                            text3 = "(" & (c * h).ToString & ")"
                        Else
                            text3 = (c * h).ToString
                        End If
                        ' Multiplication is applied before addition, matching the order the
                        ' problem text implies.
                        mkota(mon) = (a * e + b * f * c * h).ToString
                        monst(mon) = text1 & text2 & "×" & text3
                        ' The sign of the product is f*h and its size is b*c, so the first step
                        ' writes the product as a plain added or subtracted number.
                        If f * h = 1 Then
                            stkota(mon) = text1 & "+" & (b * c).ToString
                        Else
                            stkota(mon) = text1 & "-" & (b * c).ToString
                        End If
                        stkota(mon + 10) = mkota(mon)
                        ' This template ends after two steps; the answer already sits in
                        ' stkota(mon + 10).
                        stkota(mon + 20) = ""

                    Case 2
                        a = rnd.Next(1, 10)
                        ' Redraws until c divides b squared, so the quotient is whole. c starts at
                        ' 2, so the divisor is never 1. For example, b=6 and c=4 pass because 36
                        ' mod 4 = 0.
                        Do
                            b = rnd.Next(1, 10)
                            c = rnd.Next(2, 10)
                        Loop Until (b * b) Mod c = 0
                        text1 = (a * e).ToString

                        If b * f < 0 Then
                            ' The trailing ^ marks the base as squared in this text. The answer
                            ' uses b*b, so the sign f of the base drops out.
                            text2 = "(" & (b * f).ToString & ")^"
                        Else
                            text2 = (b * f).ToString & "^"
                        End If

                        If c * h < 0 Then
                            text3 = "(" & (c * h).ToString & ")"
                        Else
                            text3 = (c * h).ToString
                        End If

                        ' A coin flip decides whether the squared quotient is added or subtracted.
                        If rnd.Next(0, 2) < 1 Then
                            monst(mon) = text1 & "+" & text2 & "÷" & text3
                            ' / yields a Double, but because c divides b*b the text is still a
                            ' whole number. For example, e=-1, a=2, f=-1, b=6, h=-1, c=4 gives
                            ' "-2+(-6)^÷(-4)", and -2 + (36×-1)/4 = -11.
                            mkota(mon) = (a * e + (b * b * h) / c).ToString

                            ' Only h sets the sign of the folded term, since b*b is positive.
                            ' Adding after dividing by a negative divisor is written as a
                            ' subtraction.
                            If h = 1 Then
                                stkota(mon) = text1 & "+" & (b * b).ToString & "÷" & c.ToString
                                stkota(mon + 10) = text1 & "+" & ((b * b) / c).ToString
                            Else
                                stkota(mon) = text1 & "-" & (b * b).ToString & "÷" & c.ToString
                                stkota(mon + 10) = text1 & "-" & ((b * b) / c).ToString
                            End If
                            stkota(mon + 20) = mkota(mon)
                        Else
                            monst(mon) = text1 & "-" & text2 & "÷" & text3
                            mkota(mon) = (a * e - (b * b * h) / c).ToString

                            ' On the subtract branch, a negative divisor turns the minus into a
                            ' plus in both steps.
                            If h = 1 Then
                                stkota(mon) = text1 & "-" & (b * b).ToString & "÷" & c.ToString
                                stkota(mon + 10) = text1 & "-" & ((b * b) / c).ToString
                            Else
                                stkota(mon) = text1 & "+" & (b * b).ToString & "÷" & c.ToString
                                stkota(mon + 10) = text1 & "+" & ((b * b) / c).ToString
                            End If
                            stkota(mon + 20) = mkota(mon)
                        End If

                    Case 3 '約分だけのやつ
                        ' i is the sign of the first divisor d.
                        If rnd.Next(0, 2) < 1 Then
                            i = 1
                        Else
                            i = -1
                        End If

                        ' Draws a multiple of d up to 39 and a multiple of c up to 39, with
                        ' divisors from 2 to 9. It retries if the dividends match, the divisors
                        ' match, or either dividend equals its own divisor, so neither quotient is
                        ' 1.
                        Do
                            lo = False
                            Do
                                a = rnd.Next(2, 40)
                                d = rnd.Next(2, 10)
                            Loop Until a Mod d = 0
                            Do
                                b = rnd.Next(2, 40)
                                c = rnd.Next(2, 10)
                            Loop Until b Mod c = 0
                            If a = b Then
                                lo = True
                            End If
                            If d = c Then
                                lo = True
                            End If
                            If a = d Then
                                lo = True
                            End If
                            If b = c Then
                                lo = True
                            End If

                        Loop Until lo = False

                        text1 = (a * e).ToString
                        If d * i < 0 Then
                            text4 = "(" & (d * i).ToString & ")"
                        Else
                            text4 = (d * i).ToString
                        End If

                        If b * f < 0 Then
                            text2 = "(" & (b * f).ToString & ")"
                        Else
                            text2 = (b * f).ToString
                        End If

                        If c * h < 0 Then
                            text3 = "(" & (c * h).ToString & ")"
                        Else
                            text3 = (c * h).ToString
                        End If

                        If rnd.Next(0, 2) < 1 Then

                            monst(mon) = text1 & "÷" & text4 & "+" & text2 & "÷" & text3
                            ' For example, e=-1, a=12, i=1, d=3, f=1, b=10, h=-1, c=5 gives
                            ' "-12÷3+10÷(-5)" = -4 + (-2) = -6, with the step "-4-2".
                            mkota(mon) = ((e * i * a) / d + (f * h * b) / c).ToString

                            ' The first quotient keeps its own sign when converted to text. The
                            ' second is written by size as b/c, with f*h choosing the operator.
                            If f * h = 1 Then
                                stkota(mon + 10) = ((e * i * a) / d).ToString & "+" & (b / c).ToString
                            Else
                                stkota(mon + 10) = ((e * i * a) / d).ToString & "-" & (b / c).ToString
                            End If

                            stkota(mon + 20) = mkota(mon)
                            ' The first step is left out; the working starts from the evaluated
                            ' quotients.
                            stkota(mon) = ""
                        Else

                            monst(mon) = text1 & "÷" & text4 & "-" & text2 & "÷" & text3
                            mkota(mon) = ((e * i * a) / d - (f * h * b) / c).ToString

                            If f * h = 1 Then
                                stkota(mon + 10) = ((e * i * a) / d).ToString & "-" & (b / c).ToString
                            Else
                                stkota(mon + 10) = ((e * i * a) / d).ToString & "+" & (b / c).ToString
                            End If

                            stkota(mon + 20) = mkota(mon)
                            stkota(mon) = ""

                        End If

                    Case 4 '小さい数
                        If rnd.Next(0, 2) < 1 Then
                            i = 1
                        Else
                            i = -1
                        End If

                        ' Uses case 3's divisibility and distinctness rules with numbers 2 to 9,
                        ' but multiplies instead of dividing. The outer loop redraws everything
                        ' until |answer| < 100, because each product can reach 81.
                        Do
                            Do
                                lo = False
                                Do
                                    a = rnd.Next(2, 10)
                                    d = rnd.Next(2, 10)
                                Loop Until a Mod d = 0
                                Do
                                    b = rnd.Next(2, 10)
                                    c = rnd.Next(2, 10)
                                Loop Until b Mod c = 0
                                If a = b Then
                                    lo = True
                                End If
                                If d = c Then
                                    lo = True
                                End If
                                If a = d Then
                                    lo = True
                                End If
                                If b = c Then
                                    lo = True
                                End If

                            Loop Until lo = False

                            text1 = (a * e).ToString
                            If d * i < 0 Then
                                text4 = "(" & (d * i).ToString & ")"
                            Else
                                text4 = (d * i).ToString
                            End If

                            If b * f < 0 Then
                                text2 = "(" & (b * f).ToString & ")"
                            Else
                                text2 = (b * f).ToString
                            End If

                            If c * h < 0 Then
                                text3 = "(" & (c * h).ToString & ")"
                            Else
                                text3 = (c * h).ToString
                            End If

                            If rnd.Next(0, 2) < 1 Then
                                monst(mon) = text1 & "×" & text4 & "+" & text2 & "×" & text3
                                ' For example, e=1, a=6, i=-1, d=3, f=-1, b=4, h=1, c=2 gives
                                ' "6×(-3)+(-4)×2" = -18 + (-8) = -26, with the step "-18-8".
                                mkota(mon) = (a * e * d * i + f * b * h * c).ToString
                                If f * h < 0 Then
                                    stkota(mon + 10) = (a * e * d * i).ToString & "-" & (b * c).ToString
                                    stkota(mon + 20) = mkota(mon)
                                    stkota(mon) = ""
                                Else
                                    stkota(mon + 10) = (a * e * d * i).ToString & "+" & (b * c).ToString
                                    stkota(mon + 20) = mkota(mon)
                                    stkota(mon) = ""
                                End If
                            Else
                                monst(mon) = text1 & "×" & text4 & "-" & text2 & "×" & text3
                                mkota(mon) = (a * e * d * i - f * b * h * c).ToString
                                If f * h < 0 Then
                                    stkota(mon + 10) = (a * e * d * i).ToString & "+" & (b * c).ToString
                                    stkota(mon + 20) = mkota(mon)
                                    stkota(mon) = ""
                                Else
                                    stkota(mon + 10) = (a * e * d * i).ToString & "-" & (b * c).ToString
                                    stkota(mon + 20) = mkota(mon)
                                    stkota(mon) = ""
                                End If

                            End If
                        Loop Until Math.Abs(Integer.Parse(mkota(mon))) < 100


                    Case 5
                        ' Case 5 is a × (b ± c), retried until |j| < 100, since j can reach 9 ×
                        ' 18. For example, e=-1, a=4, f=1, b=2, h=-1, c=7 gives "-4×(2-7)", the
                        ' step "-4×(-5)" and the answer 20.
                        Do
                            a = rnd.Next(1, 10)
                            b = rnd.Next(1, 10)
                            c = rnd.Next(1, 10)
                            text1 = (e * a).ToString
                            text2 = (f * b).ToString
                            If h * c < 0 Then
                                text3 = (h * c).ToString
                            Else
                                ' text3 follows text2 directly inside the brackets, so a positive
                                ' value needs its plus sign.
                                text3 = "+" & (h * c).ToString
                            End If

                            monst(mon) = text1 & "×(" & text2 & text3 & ")"

                            j = e * a * (f * b + h * c)
                        Loop Until Math.Abs(j) < 100

                        mkota(mon) = j.ToString

                        ' A negative bracket total keeps its parentheses in the step; a zero or
                        ' positive total is written bare.
                        If f * b + h * c < 0 Then
                            stkota(mon) = text1 & "×(" & (f * b + h * c).ToString & ")"
                            stkota(mon + 10) = mkota(mon)
                            ' The third step is empty; the answer already sits in stkota(mon +
                            ' 10).
                            stkota(mon + 20) = ""
                        Else
                            stkota(mon) = text1 & "×" & (f * b + h * c).ToString
                            stkota(mon + 10) = mkota(mon)
                            stkota(mon + 20) = ""
                        End If


                    Case 6
                        Do
                            Do
                                Do
                                    Do
                                        ' a runs from 1 to 50 and is redrawn while it equals any
                                        ' of the listed values.
                                        a = rnd.Next(1, 51)
                                    Loop Until a <> 11 And a <> 13 And a <> 17 And a <> 19 And a <> 23 And a <> 29 And a <> 31 And a <> 37 And a <> 43 And a <> 47 And a <> 41

                                    b = rnd.Next(1, 10)
                                    c = rnd.Next(1, 10)
                                Loop Until f * b + h * c <> 0 And f * b + h * c <> 1
                                ' CInt rounds the Double quotient, but the loop that follows only
                                ' accepts a divisor that divides a, so j is exact. For example,
                                ' e=1, a=24, f=-1, b=2, h=1, c=8 gives "24÷(-2+8)", the step
                                ' "24÷6" and the answer 4.
                                j = CInt((e * a) / (f * b + h * c))

                            Loop Until Math.Abs(j) < 100 And (a Mod (Math.Abs(f * b + h * c))) = 0

                            text1 = (e * a).ToString
                            text2 = (f * b).ToString
                            If h * c < 0 Then
                                text3 = (h * c).ToString
                            Else
                                text3 = "+" & (h * c).ToString
                            End If

                            monst(mon) = text1 & "÷(" & text2 & text3 & ")"
                        Loop Until Math.Abs(j) < 100
                        mkota(mon) = j.ToString
                        ' Same bracket rule as case 5: parentheses only around a negative divisor.
                        If f * b + h * c < 0 Then
                            stkota(mon) = text1 & "÷(" & (f * b + h * c).ToString & ")"
                            stkota(mon + 10) = mkota(mon)
                            stkota(mon + 20) = ""
                        Else
                            stkota(mon) = text1 & "÷" & (f * b + h * c).ToString
                            stkota(mon + 10) = mkota(mon)
                            stkota(mon + 20) = ""
                        End If


                    Case 7
                        Do
                            ' a starts at 2, so the multiplier outside the brackets is never ±1.
                            a = rnd.Next(2, 10)
                            b = rnd.Next(1, 10)
                            c = rnd.Next(1, 10)
                            text1 = (e * a).ToString
                            text2 = (f * b).ToString


                            If h * c < 0 Then
                                ' A negative base is written as (-c). The outer grouping then
                                ' switches to braces, so the squared term sits in parentheses
                                ' inside braces.
                                text3 = "(-" & (c).ToString & ")"
                            Else
                                text3 = (h * c).ToString
                            End If

                            If rnd.Next(0, 2) < 1 Then

                                If h * c < 0 Then
                                    monst(mon) = text1 & "×{" & text2 & "-" & text3 & "^}"
                                Else
                                    monst(mon) = text1 & "×(" & text2 & "-" & text3 & "^)"
                                End If

                                ' Squaring removes h, so only c*c enters j. For example, e=1, a=3,
                                ' f=-1, b=2, h=-1, c=3 on this branch gives "3×{-2-(-3)^}", the
                                ' steps "3×(-2-9)" and "3×(-11)", and the answer -33.
                                j = e * a * (f * b - c * c)
                                mkota(mon) = j.ToString

                                ' The first step evaluates the square. text2 still carries the
                                ' sign of b.
                                stkota(mon) = text1 & "×(" & text2 & "-" & (c * c).ToString & ")"

                                If f * b - c * c < 0 Then
                                    stkota(mon + 10) = text1 & "×(" & (f * b - c * c).ToString & ")"
                                Else
                                    stkota(mon + 10) = text1 & "×" & (f * b - c * c).ToString
                                End If

                                stkota(mon + 20) = mkota(mon)
                            Else

                                If h * c < 0 Then
                                    monst(mon) = text1 & "×{" & text2 & "+" & text3 & "^}"
                                Else
                                    monst(mon) = text1 & "×(" & text2 & "+" & text3 & "^)"
                                End If

                                ' The addition branch mirrors the subtraction branch, with the
                                ' square added to f*b.
                                j = e * a * (f * b + c * c)
                                mkota(mon) = j.ToString

                                stkota(mon) = text1 & "×(" & text2 & "+" & (c * c).ToString & ")"

                                If f * b + c * c < 0 Then
                                    stkota(mon + 10) = text1 & "×(" & (f * b + c * c).ToString & ")"
                                Else
                                    stkota(mon + 10) = text1 & "×" & (f * b + c * c).ToString
                                End If

                                stkota(mon + 20) = mkota(mon)

                            End If
                        Loop Until Math.Abs(j) < 100

                    Case 8
                        Do
                            Do
                                Do
                                    lo = False
                                    Do
                                        a = rnd.Next(1, 51)
                                    Loop Until a <> 11 And a <> 13 And a <> 17 And a <> 19 And a <> 23 And a <> 29 And a <> 31 And a <> 37 And a <> 43 And a <> 47 And a <> 41
                                    b = rnd.Next(1, 10)
                                    c = rnd.Next(1, 10)
                                    ' l is the size of the bracket total. Since c*c is at least 1,
                                    ' l is 0 only when f=-1 and b equals c*c.
                                    l = Math.Abs(f * b + c * c)
                                Loop Until l <> 0 And l <> 1
                                If a Mod l = 0 Then
                                    lo = True
                                End If
                                If Math.Abs((a * 100) / l) = 100 Then
                                    lo = False
                                End If
                            Loop Until lo = True
                            text1 = (e * a).ToString
                            text2 = (f * b).ToString
                            If h * c < 0 Then
                                text3 = "(-" & (c).ToString & ")"
                                monst(mon) = text1 & "÷{" & text2 & "+" & text3 & "^}"
                            Else
                                text3 = (h * c).ToString
                                monst(mon) = text1 & "÷(" & text2 & "+" & text3 & "^)"
                            End If
                            '答えの計算から約分
                            j = e * a
                            ' m is the signed bracket total. If it is negative, the sign moves to
                            ' the numerator so the denominator stays positive.
                            m = f * b + c * c
                            If m < 0 Then
                                j = -1 * j
                                m = -1 * m
                            End If
                            n = 1
                            ' Tries every candidate from 1 to 100 and keeps the last one that
                            ' divides both, which is the greatest common factor whenever that
                            ' factor is at most 100. Here m is at most 9 + 81 = 90.
                            For ck As Integer = 1 To 100
                                If j Mod ck = 0 And m Mod ck = 0 Then
                                    n = ck
                                End If
                            Next
                            ' n divides both values, so CInt of the Double quotient is exact.
                            j = CInt(j / n)
                            m = CInt(m / n)

                            ' A denominator of 1 gives a plain integer. Otherwise the answer is a
                            ' fraction between # marks, with any minus sign before the first #.
                            ' For example, e=-1, a=36, f=1, b=9, h=-1, c=3 gives l=18, the text
                            ' "-36÷{9+(-3)^}", j=-36, m=18, n=18 and the answer "-2".
                            If m = 1 Then
                                mkota(mon) = j.ToString
                            ElseIf j < 0 Then
                                mkota(mon) = "-#" & Math.Abs(j).ToString & "/" & m.ToString & "#"
                            Else
                                mkota(mon) = "#" & Math.Abs(j).ToString & "/" & m.ToString & "#"
                            End If

                            ' The steps show the square evaluated, then the bracket total. A
                            ' negative total keeps its parentheses.
                            stkota(mon) = text1 & "÷(" & text2 & "+" & (c * c).ToString & ")"

                            If f * b + c * c < 0 Then
                                stkota(mon + 10) = text1 & "÷(" & (f * b + c * c).ToString & ")"
                            Else
                                stkota(mon + 10) = text1 & "÷" & (f * b + c * c).ToString
                            End If

                            stkota(mon + 20) = mkota(mon)

                        Loop Until Math.Abs(j) < 100

                    Case 9
                        Do
                            Do
                                Do
                                    lo = False
                                    Do
                                        a = rnd.Next(1, 51)
                                    Loop Until a <> 11 And a <> 13 And a <> 17 And a <> 19 And a <> 23 And a <> 29 And a <> 31 And a <> 37 And a <> 43 And a <> 47 And a <> 41
                                    b = rnd.Next(1, 10)
                                    c = rnd.Next(1, 10)
                                    ' k is the size of the bracket total for the subtraction form.
                                    ' It is 0 when f=1 and b equals c*c, such as b=4 and c=2.
                                    k = Math.Abs(f * b - c * c)
                                Loop Until k <> 0 And k <> 1
                                If k <> 0 Then
                                    If a Mod k = 0 Then
                                        lo = True
                                    End If
                                    ' Rejects a = k, so the quotient is never ±1, just as in case
                                    ' 8.
                                    If Math.Abs((a * 100) / k) = 100 Then
                                        lo = False
                                    End If
                                End If
                            Loop Until lo = True
                            text1 = (e * a).ToString
                            text2 = (f * b).ToString
                            If h * c < 0 Then
                                text3 = "(-" & (c).ToString & ")"
                                monst(mon) = text1 & "÷{" & text2 & "-" & text3 & "^}"
                            Else
                                text3 = (h * c).ToString
                                monst(mon) = text1 & "÷(" & text2 & "-" & text3 & "^)"
                            End If

                            '答えの計算から約分
                            j = e * a
                            ' For example, e=1, a=30, f=1, b=4, h=-1, c=3 gives k=5 and the text
                            ' "30÷{4-(-3)^}". m=-5, so j and m become -30 and 5, n=5, and the
                            ' answer is "-6". The steps are "30÷(4-9)" and "30÷(-5)".
                            m = f * b - c * c
                            If m < 0 Then
                                j = -1 * j
                                m = -1 * m
                            End If
                            n = 1
                            For cy As Integer = 1 To 100
                                If j Mod cy = 0 And m Mod cy = 0 Then
                                    n = cy
                                End If
                            Next
                            j = CInt(j / n)
                            m = CInt(m / n)

                            If m = 1 Then
                                mkota(mon) = j.ToString
                            ElseIf j < 0 Then
                                mkota(mon) = "-#" & Math.Abs(j).ToString & "/" & m.ToString & "#"
                            Else
                                mkota(mon) = "#" & Math.Abs(j).ToString & "/" & m.ToString & "#"
                            End If

                            ' The first step evaluates the square; the second reduces the bracket
                            ' to a single signed divisor.
                            stkota(mon) = text1 & "÷(" & text2 & "-" & (c * c).ToString & ")"

                            If f * b - c * c < 0 Then
                                stkota(mon + 10) = text1 & "÷(" & (f * b - c * c).ToString & ")"
                            Else
                                stkota(mon + 10) = text1 & "÷" & (f * b - c * c).ToString
                            End If

                            stkota(mon + 20) = mkota(mon)

                        Loop Until Math.Abs(j) < 100
                    Case 10
                        Do

                            ' i is the sign of the multiplier d that follows the brackets.
                            If rnd.Next(0, 2) < 1 Then
                                i = 1
                            Else
                                i = -1
                            End If
                            ' Every magnitude here runs from 2 to 9. The loop redraws until
                            ' |answer| < 100.
                            a = rnd.Next(2, 10)
                            b = rnd.Next(2, 10)
                            c = rnd.Next(2, 10)
                            d = rnd.Next(2, 10)

                            text1 = (e * a).ToString
                            text2 = (f * b).ToString

                            If h * c < 0 Then
                                text3 = (h * c).ToString
                            Else
                                text3 = "+" & (h * c).ToString
                            End If

                            If d * i < 0 Then
                                text4 = "(" & (d * i).ToString & ")"
                            Else
                                text4 = (d * i).ToString
                            End If

                            ' A coin flip decides whether the bracket product is subtracted from
                            ' text1 or added to it.
                            If rnd.Next(0, 2) < 1 Then
                                monst(mon) = text1 & "-(" & text2 & text3 & ")×" & text4
                                ' For example, e=-1, a=5, f=1, b=2, h=-1, c=7, i=-1, d=3 gives
                                ' "-5-(2-7)×(-3)" and the step "-5-(-5)×(-3)". Then -1×(-5)×(-1)×3
                                ' = -15, so the next step is "-5-15" and the answer is -20.
                                mkota(mon) = (e * a - (f * b + h * c) * i * d)

                                If f * b + h * c < 0 Then
                                    stkota(mon) = text1 & "-(" & (f * b + h * c).ToString & ")×" & text4
                                    ' The subtracted product is negated before it is shown. A
                                    ' negative result already brings its own minus sign; a zero or
                                    ' positive one needs an explicit plus.
                                    If -1 * (f * b + h * c) * i * d < 0 Then
                                        stkota(mon + 10) = text1 & (-1 * (f * b + h * c) * i * d).ToString
                                    Else
                                        stkota(mon + 10) = text1 & "+" & (-1 * (f * b + h * c) * i * d).ToString
                                    End If


                                Else
                                    ' A zero or positive bracket total is written bare, without
                                    ' parentheses.
                                    stkota(mon) = text1 & "-" & (f * b + h * c).ToString & "×" & text4
                                    If -1 * (f * b + h * c) * i * d < 0 Then
                                        stkota(mon + 10) = text1 & (-1 * (f * b + h * c) * i * d).ToString
                                    Else
                                        stkota(mon + 10) = text1 & "+" & (-1 * (f * b + h * c) * i * d).ToString
                                    End If

                                End If
                                stkota(mon + 20) = mkota(mon)

                            Else
                                monst(mon) = text1 & "+(" & text2 & text3 & ")×" & text4
                                ' On the addition branch, the product is added exactly as
                                ' computed, so its own sign decides the operator shown in the
                                ' second step.
                                mkota(mon) = (e * a + (f * b + h * c) * i * d)

                                If f * b + h * c < 0 Then
                                    stkota(mon) = text1 & "+(" & (f * b + h * c).ToString & ")×" & text4
                                    If (f * b + h * c) * i * d < 0 Then
                                        stkota(mon + 10) = text1 & ((f * b + h * c) * i * d).ToString
                                    Else
                                        stkota(mon + 10) = text1 & "+" & ((f * b + h * c) * i * d).ToString
                                    End If
                                Else
                                    stkota(mon) = text1 & "+" & (f * b + h * c).ToString & "×" & text4
                                    If (f * b + h * c) * i * d < 0 Then
                                        stkota(mon + 10) = text1 & ((f * b + h * c) * i * d).ToString
                                    Else
                                        stkota(mon + 10) = text1 & "+" & ((f * b + h * c) * i * d).ToString
                                    End If
                                End If
                                stkota(mon + 20) = mkota(mon)
                            End If


                        Loop Until Math.Abs(Integer.Parse(mkota(mon))) < 100

                End Select

                ' mon advances only after an accepted pass, and the loop ends once slot 10 is
                ' filled.
                mon = mon + 1
                If mon > 10 Then
                    Exit Do
                End If
            End If

        Loop

        Gyou2(0, 0, monst(0), 15)
        ' Row dp is drawn at y = 55 × dp, so problems 1 to 10 sit from 55 down to 550, below the
        ' heading at 0.
        For dp As Integer = 1 To 10
            ' When RadioButton5 is checked, each row adds "=" and the answer, giving an answer
            ' key.
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (dp - 1) + 55, "(" & dp.ToString & ")" & " " & monst(dp) & "=" & mkota(dp), 15)
            Else
                Gyou2(0, 55 * (dp - 1) + 55, "(" & dp.ToString & ")" & " " & monst(dp), 15)
            End If
        Next

        ' The picture box is given img so the finished worksheet is shown.
        Me.PictureBox1.Image = img

    End Sub
#End Region
End Class
