Partial Public Class Form31
    '乗法の混じった計算

    Sub Mon2()
        ' Builds and draws the ten-problem sheet. monst holds the problem text, mkota the answers
        ' and stkota the solution steps.
        syoki()
        miti(1) = 1
        Dim x As Integer
        ' mpa, pmm and ppa hold the display text of the first, second and third operands, with
        ' their signs, parentheses and fraction markers. Every case, including problem 10,
        ' rebuilds all three before reading them, so nothing carries over from the previous
        ' problem.
        Dim mpa As String = ""
        Dim pmm As String = ""
        Dim ppa As String = ""
        ' mmm and ppm hold the reciprocals of the second and third fractions, laid out like pmm
        ' and ppa with numerator and denominator swapped. They are only ever placed in the first
        ' solution step, stkota(x), and never in the problem text.
        Dim mmm As String
        Dim ppm As String
        ' mo1 to mo3 are the sign texts paired with plus1 to plus3, either "-" or empty. They are
        ' drawn together with the signs on every pass, so the printed sign and the number used for
        ' the answer always agree.
        Dim mo1 As String = ""
        Dim mo2 As String = ""
        Dim mo3 As String = ""
        ' Clears the drawing area first, so nothing from a previous sheet shows through.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        ' Slot 0 holds the heading; the problems use slots 1 to 10.
        monst(0) = "次の計算をしなさい。"
        ' plus1 to plus3 are the signs of the first, second and third operands, each +1 or −1.
        ' Each answer takes its sign from their product, and a squared operand's sign is counted
        ' twice in that product.
        Dim plus1 As Integer
        Dim plus2 As Integer
        Dim plus3 As Integer
        ' onaji is the reject flag. The outer loop sets it for an all-positive sign draw, and
        ' problem 8 reuses it for a pair of identical fractions.
        Dim onaji As Boolean
        ' a, a1, a2, b1, b2 and c1 hold the numbers drawn for one problem. Which of them are used,
        ' and whether as whole numbers or as fraction parts, depends on the problem form.
        Dim a As Integer
        Dim a1 As Integer
        Dim a2 As Integer
        Dim b1 As Integer
        Dim b2 As Integer
        Dim c As Integer
        ' c is the common divisor found by the latest search. c1 is only used in problem 9, as the
        ' denominator of its first fraction.
        Dim c1 As Integer
        ' b3b1 and b3m are a scratch numerator and denominator. They first hold each drawn
        ' fraction while it is reduced, then the answer's numerator and denominator. In problems 1
        ' to 9 the answer is accepted only when b3m has reduced to 1.
        Dim b3b1 As Integer
        Dim b3m As Integer
        ' i is the divisor candidate in every common-divisor search and is reused as the line
        ' counter when the sheet is drawn.
        Dim i As Integer

        ' x is the problem number, 1 to 10. It advances only after a problem has been stored.
        x = 1
        ' One pass draws a sign set and, if it is accepted, builds problem x. The loop has no
        ' condition of its own and ends only through the exit after problem 10.
        Do
            ' Cleared at the start of each pass, so a rejection from the last pass does not block
            ' the new draw.
            onaji = False
            ' Each sign is minus with probability one half, because rnd.Next(0, 2) returns 0 or 1.
            If rnd.Next(0, 2) < 1 Then
                plus1 = -1
                mo1 = "-"
            Else
                plus1 = 1
                mo1 = ""
            End If
            If rnd.Next(0, 2) < 1 Then
                plus2 = -1
                mo2 = "-"
            Else
                plus2 = 1
                mo2 = ""
            End If
            If rnd.Next(0, 2) < 1 Then
                plus3 = -1
                mo3 = "-"
            Else
                plus3 = 1
                mo3 = ""
            End If
            ' An all-positive set is rejected here and the signs are drawn again without advancing
            ' x, so every problem has at least one negative sign draw.
            If plus1 = 1 And plus2 = 1 And plus3 = 1 Then onaji = True
            ' Only an accepted sign set reaches the problem builder and the counter step. A
            ' rejected set skips both, and the loop draws signs again for the same x.
            If onaji = False Then

                ' Each problem number has its own form, and problem 10 picks one of two. The sheet
                ' therefore shows the forms in a fixed order; only the numbers and signs change
                ' between runs.
                Select Case x
                    Case 1
                        ' Everything inside this loop is drawn again until the reduced answer is a
                        ' whole number no larger than 100, so one problem can take several tries.
                        Do
                            ' a is redrawn whenever it is 11 or 13, which leaves thirteen possible
                            ' values from 2 to 16.
                            Do
                                ' rnd.Next excludes its upper bound, so a is 2 to 16.
                                a = rnd.Next(2, 17)
                            Loop Until a <> 11 And a <> 13
                            '真分数1
                            Do
                                ' Both parts are 1 to 16, so the largest i up to 16 that divides
                                ' both is their full common divisor, and the fraction ends in
                                ' lowest terms. It is kept only when both reduced parts exceed 1.
                                ' This rules out whole numbers, unit fractions and equal parts.
                                ' Example: 6 and 4 reduce by 2 to 3/2 and pass, while 4 and 8
                                ' reduce by 4 to 1/2 and are drawn again. b1 may be larger than
                                ' b2.
                                b1 = rnd.Next(1, 17)
                                b2 = rnd.Next(1, 17)
                                ' The pair is copied into the scratch variables because b1 and b2
                                ' are overwritten with the reduced values after the search.
                                b3b1 = b1
                                b3m = b2
                                c = 1
                                ' i starts at 1, which divides every number, so c is at least 1
                                ' and the divisions after the loop never divide by zero.
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                ' c divides both parts exactly, so the quotient from "/" converts
                                ' back to Integer without rounding.
                                b1 = b3b1 / c
                                b2 = b3m / c
                            Loop Until b2 > 1 And b1 > 1
                            ' a1 follows the same rule as a, so both whole numbers come from the
                            ' same thirteen values. The two may be equal.
                            Do
                                a1 = rnd.Next(2, 17)
                            Loop Until a1 <> 11 And a1 <> 13

                            '約分して整数になるところまで調べる（分子と分母に共通な因数があればそれで割る）
                            b3b1 = a * b2 * a1
                            ' a ÷ b1/b2 × a1 equals a × b2 × a1 over b1. b3b1 holds that numerator
                            ' and b3m the denominator, which is at most 16.
                            b3m = b1
                            c = 1
                            ' The search keeps the largest i up to 16 that divides both parts.
                            ' Here b3m is b1, at most 16, so c is the full common divisor and one
                            ' pass reduces completely.
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            ' Dividing both parts by the same common divisor never changes the
                            ' value, so once b3m reaches 1, b3b1 is exact even if the search
                            ' missed a larger factor. A missed factor only leaves b3m above 1 and
                            ' forces a fresh draw.
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                        Loop Until b3m = 1 And b3b1 <= 100
                        ' A negative whole number is written in parentheses with its sign inside,
                        ' so a = 6 with plus1 = −1 becomes (-6). A positive one is written bare.
                        If plus1 = 1 Then
                            mpa = a.ToString
                        Else
                            mpa = "(" & mo1 & "" & a.ToString & ")"
                        End If
                        If plus3 = 1 Then
                            ppa = a1.ToString
                        Else
                            ppa = "(" & mo3 & "" & a1.ToString & ")"
                        End If
                        ' A negative fraction gets the outer markers with the minus sign inside
                        ' them. A positive fraction in this problem gets only the inner markers.
                        If plus2 = 1 Then
                            pmm = "#" & b1.ToString & "/" & b2.ToString & "#"
                        Else
                            pmm = "Í" & mo2 & "#" & b1.ToString & "/" & b2.ToString & "#Ì"
                        End If
                        ' Built from the same sign as pmm with the parts swapped, so mmm is the
                        ' reciprocal of the divisor fraction and keeps its sign.
                        If plus2 = 1 Then
                            mmm = "#" & b2.ToString & "/" & b1.ToString & "#"
                        Else
                            mmm = "Í" & mo2 & "#" & b2.ToString & "/" & b1.ToString & "#Ì"
                        End If
                        ' Example: a = 6, fraction 3/2 and a1 = 4, with only plus2 negative. Then
                        ' b3b1 = 6 × 2 × 4 = 48 and b3m = 3. The search takes c = 3, leaving 16
                        ' over 1. The sign product is −1, so the answer is −16.
                        monst(x) = mpa & "÷" & pmm & "×" & ppa
                        ' The sign product is ±1, and the text of b3b1 is turned back into a
                        ' number for the multiplication, so the stored answer is ±b3b1.
                        mkota(x) = (plus1 * plus2 * plus3) * b3b1.ToString
                        ' Division by b1/b2 is rewritten as multiplication by its reciprocal b2/b1
                        ' (mmm), keeping the sign of the fraction.
                        stkota(x) = mpa & "×" & mmm & "×" & ppa
                        If (plus1 * plus2 * plus3) = 1 Then
                            ' The second step gathers everything into one fraction with the sign
                            ' settled first, and the third step (x + 20) is the answer. The three
                            ' steps of problem x sit at x, x + 10 and x + 20.
                            stkota(x + 10) = "+Í#" & a.ToString & "× " & b2.ToString & "× " & a1.ToString & "/" & b1.ToString & "#Ì"
                            ' The last step is the answer itself, so it always matches mkota(x).
                            stkota(x + 20) = mkota(x)
                        Else
                            stkota(x + 10) = "-Í#" & a.ToString & "× " & b2.ToString & "× " & a1.ToString & "/" & b1.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        End If
                    ' Problem 2 uses the same draws and the same reduction as problem 1. It only
                    ' moves a1 in front of the division in the text.
                    Case 2
                        Do
                            Do
                                a = rnd.Next(2, 17)
                            Loop Until a <> 11 And a <> 13
                            '真分数1
                            Do
                                b1 = rnd.Next(1, 17)
                                b2 = rnd.Next(1, 17)
                                b3b1 = b1
                                b3m = b2
                                c = 1
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                b1 = b3b1 / c
                                b2 = b3m / c
                            Loop Until b2 > 1 And b1 > 1
                            Do
                                a1 = rnd.Next(2, 17)
                            Loop Until a1 <> 11 And a1 <> 13

                            '約分して整数になるところまで調べる（分子と分母に共通な因数があればそれで割る）
                            b3b1 = a * b2 * a1
                            ' a × a1 ÷ b1/b2 gives the same numerator and denominator as problem
                            ' 1; only the order in the text differs.
                            b3m = b1
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                        Loop Until b3m = 1 And b3b1 <= 100
                        If plus1 = 1 Then
                            mpa = a.ToString
                        Else
                            mpa = "(" & mo1 & "" & a.ToString & ")"
                        End If
                        If plus3 = 1 Then
                            ppa = a1.ToString
                        Else
                            ppa = "(" & mo3 & "" & a1.ToString & ")"
                        End If
                        If plus2 = 1 Then
                            pmm = "#" & b1.ToString & "/" & b2.ToString & "#"
                        Else
                            pmm = "Í" & mo2 & "#" & b1.ToString & "/" & b2.ToString & "#Ì"
                        End If
                        If plus2 = 1 Then
                            mmm = "#" & b2.ToString & "/" & b1.ToString & "#"
                        Else
                            mmm = "Í" & mo2 & "#" & b2.ToString & "/" & b1.ToString & "#Ì"
                        End If
                        ' The problem reads a × a1 ÷ b1/b2. The first step below therefore keeps
                        ' a1 in second place and replaces the division with the reciprocal mmm.
                        monst(x) = mpa & "×" & ppa & "÷" & pmm
                        mkota(x) = (plus1 * plus2 * plus3) * b3b1.ToString
                        stkota(x) = mpa & "×" & ppa & "×" & mmm
                        If (plus1 * plus2 * plus3) = 1 Then
                            ' The combined fraction lists a, a1 and b2 over b1, in the order they
                            ' appear in the first step.
                            stkota(x + 10) = "+Í#" & a.ToString & "× " & a1.ToString & "× " & b2.ToString & "/" & b1.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        Else
                            stkota(x + 10) = "-Í#" & a.ToString & "× " & a1.ToString & "× " & b2.ToString & "/" & b1.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        End If
                    ' Problem 3 squares the divisor fraction. The whole numbers and the fraction
                    ' are drawn under the same rules as in problem 1.
                    Case 3
                        Do
                            Do
                                a = rnd.Next(2, 17)
                            Loop Until a <> 11 And a <> 13
                            '真分数1
                            Do
                                b1 = rnd.Next(1, 17)
                                b2 = rnd.Next(1, 17)
                                b3b1 = b1
                                b3m = b2
                                c = 1
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                b1 = b3b1 / c
                                b2 = b3m / c
                            Loop Until b2 > 1 And b1 > 1
                            Do
                                a1 = rnd.Next(2, 17)
                            Loop Until a1 <> 11 And a1 <> 13

                            '約分して整数になるところまで調べる（分子と分母に共通な因数があればそれで割る）
                            b3b1 = a * b2 * a1 * b2
                            ' The divisor fraction is squared in this problem, so b2 and b1 each
                            ' enter twice. b3m can reach 256, above the search limit of 16, so a
                            ' common factor can survive the single pass. b3m then stays above 1
                            ' and the draw is repeated. Example: 2×8÷(4/3)² gives 144 over 16, c =
                            ' 16, answer 9.
                            b3m = b1 * b1
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                        Loop Until b3m = 1 And b3b1 <= 100
                        If plus1 = 1 Then
                            mpa = a.ToString
                        Else
                            mpa = "(" & mo1 & "" & a.ToString & ")"
                        End If
                        If plus3 = 1 Then
                            ppa = a1.ToString
                        Else
                            ppa = "(" & mo3 & "" & a1.ToString & ")"
                        End If
                        If plus2 = 1 Then
                            ' Unlike problems 1 and 2, the positive fraction here also carries the
                            ' outer markers of the negative form, and the square mark is appended
                            ' after it in the problem text.
                            pmm = "Í#" & b1.ToString & "/" & b2.ToString & "#Ì"
                        Else
                            pmm = "Í" & mo2 & "#" & b1.ToString & "/" & b2.ToString & "#Ì"
                        End If
                        If plus2 = 1 Then
                            mmm = "Í#" & b2.ToString & "/" & b1.ToString & "#Ì"
                        Else
                            mmm = "Í" & mo2 & "#" & b2.ToString & "/" & b1.ToString & "#Ì"
                        End If
                        monst(x) = mpa & "×" & ppa & "÷" & pmm & "Ò"
                        ' plus2 appears twice because the fraction is squared, so its sign always
                        ' cancels. Only plus1 and plus3 decide the sign of the answer.
                        mkota(x) = (plus1 * plus2 * plus3 * plus2) * b3b1.ToString
                        ' The first step keeps the square mark after the reciprocal mmm, just as
                        ' the problem text keeps it after pmm.
                        stkota(x) = mpa & "×" & ppa & "×" & mmm & "Ò"
                        ' Example: plus1 = −1 and plus3 = 1 give a product of −1 whether plus2 is
                        ' +1 or −1, so the combined fraction gets a leading minus.
                        If (plus1 * plus2 * plus3 * plus2) = 1 Then
                            ' The step marks b2 and b1 with "^", matching b2 × b2 and b1 × b1 in
                            ' b3b1.
                            stkota(x + 10) = "+Í#" & a.ToString & "× " & a1.ToString & "× " & b2.ToString & "^/" & b1.ToString & "^#Ì"
                            stkota(x + 20) = mkota(x)
                        Else
                            stkota(x + 10) = "-Í#" & a.ToString & "× " & a1.ToString & "× " & b2.ToString & "^/" & b1.ToString & "^#Ì"
                            stkota(x + 20) = mkota(x)
                        End If
                    ' Problem 4 draws and reduces exactly like problem 3. Only the text order
                    ' changes, with the squared fraction placed between a and a1.
                    Case 4
                        Do
                            Do
                                a = rnd.Next(2, 17)
                            Loop Until a <> 11 And a <> 13
                            '真分数1
                            Do
                                b1 = rnd.Next(1, 17)
                                b2 = rnd.Next(1, 17)
                                b3b1 = b1
                                b3m = b2
                                c = 1
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                b1 = b3b1 / c
                                b2 = b3m / c
                            Loop Until b2 > 1 And b1 > 1
                            Do
                                a1 = rnd.Next(2, 17)
                            Loop Until a1 <> 11 And a1 <> 13

                            '約分して整数になるところまで調べる（分子と分母に共通な因数があればそれで割る）
                            b3b1 = a * b2 * a1 * b2
                            ' a ÷ (b1/b2)² × a1 gives a × b2² × a1 over b1², the same values as
                            ' problem 3 with the factors in another order.
                            b3m = b1 * b1
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                        Loop Until b3m = 1 And b3b1 <= 100
                        If plus1 = 1 Then
                            mpa = a.ToString
                        Else
                            mpa = "(" & mo1 & "" & a.ToString & ")"
                        End If
                        If plus3 = 1 Then
                            ppa = a1.ToString
                        Else
                            ppa = "(" & mo3 & "" & a1.ToString & ")"
                        End If
                        If plus2 = 1 Then
                            pmm = "Í#" & b1.ToString & "/" & b2.ToString & "#Ì"
                        Else
                            pmm = "Í" & mo2 & "#" & b1.ToString & "/" & b2.ToString & "#Ì"
                        End If
                        If plus2 = 1 Then
                            mmm = "Í#" & b2.ToString & "/" & b1.ToString & "#Ì"
                        Else
                            mmm = "Í" & mo2 & "#" & b2.ToString & "/" & b1.ToString & "#Ì"
                        End If
                        ' The square mark follows the fraction directly, before the × and a1.
                        monst(x) = mpa & "÷" & pmm & "Ò×" & ppa
                        ' The sign product matches the problem 3 form, with plus2 counted twice.
                        mkota(x) = (plus1 * plus2 * plus2 * plus3) * b3b1.ToString
                        stkota(x) = mpa & "×" & mmm & "Ò×" & ppa
                        ' The factors appear in a different order than in mkota above, but the
                        ' product is the same, so the sign of this step always matches the sign of
                        ' the answer.
                        If (plus1 * plus2 * plus3 * plus2) = 1 Then
                            stkota(x + 10) = "+Í#" & a.ToString & "× " & b2.ToString & "^× " & a1.ToString & "/" & b1.ToString & "^#Ì"
                            stkota(x + 20) = mkota(x)
                        Else
                            stkota(x + 10) = "-Í#" & a.ToString & "× " & b2.ToString & "^× " & a1.ToString & "/" & b1.ToString & "^#Ì"
                            stkota(x + 20) = mkota(x)
                        End If
                    ' Problem 5 replaces the whole number a1 of problem 1 with a second reduced
                    ' fraction a1/a2, drawn under the same rules as b1/b2.
                    Case 5
                        Do
                            Do
                                a = rnd.Next(2, 17)
                            Loop Until a <> 11 And a <> 13
                            '真分数1
                            Do
                                b1 = rnd.Next(1, 17)
                                b2 = rnd.Next(1, 17)
                                b3b1 = b1
                                b3m = b2
                                c = 1
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                b1 = b3b1 / c
                                b2 = b3m / c
                            Loop Until b2 > 1 And b1 > 1
                            '真分数2
                            Do
                                ' Same draw and reduction as b1/b2. b3b1 and b3m are only scratch
                                ' here and are overwritten with the answer's parts just after this
                                ' loop.
                                a1 = rnd.Next(1, 17)
                                a2 = rnd.Next(1, 17)
                                b3b1 = a1
                                b3m = a2
                                c = 1
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                a1 = b3b1 / c
                                a2 = b3m / c
                            Loop Until a2 > 1 And a1 > 1

                            '約分して整数になるところまで調べる（分子と分母に共通な因数があればそれで割る）
                            b3b1 = a * b2 * a1
                            ' a ÷ b1/b2 × a1/a2 gives a × b2 × a1 over b1 × a2. Example: 4 ÷ 2/3 ×
                            ' 5/6 gives 60 over 12, c = 12, answer 5.
                            b3m = b1 * a2
                            ' The denominator b1 × a2 can reach 256, so a single search up to 16
                            ' need not remove every common factor.
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                            ' A second pass removes a common factor left by the first, since the
                            ' first only tries divisors up to 16 while both parts can be far
                            ' larger.
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                        Loop Until b3m = 1 And b3b1 <= 100
                        If plus1 = 1 Then
                            mpa = a.ToString
                        Else
                            mpa = "(" & mo1 & "" & a.ToString & ")"
                        End If
                        If plus2 = 1 Then
                            pmm = "#" & b1.ToString & "/" & b2.ToString & "#"
                        Else
                            pmm = "Í" & mo2 & "#" & b1.ToString & "/" & b2.ToString & "#Ì"
                        End If
                        If plus2 = 1 Then
                            mmm = "#" & b2.ToString & "/" & b1.ToString & "#"
                        Else
                            mmm = "Í" & mo2 & "#" & b2.ToString & "/" & b1.ToString & "#Ì"
                        End If
                        ' Here the third operand is a fraction. A negative one takes the same
                        ' outer markers and inner minus as pmm, using mo3.
                        If plus3 = 1 Then
                            ppa = "#" & a1.ToString & "/" & a2.ToString & "#"
                        Else
                            ppa = "Í" & mo3 & "#" & a1.ToString & "/" & a2.ToString & "#Ì"
                        End If
                        If plus3 = 1 Then
                            ppm = "#" & a2.ToString & "/" & a1.ToString & "#"
                        Else
                            ppm = "Í" & mo3 & "#" & a2.ToString & "/" & a1.ToString & "#Ì"
                        End If
                        monst(x) = mpa & "÷" & pmm & "×" & ppa
                        mkota(x) = (plus1 * plus2 * plus3) * b3b1.ToString
                        stkota(x) = mpa & "×" & mmm & "×" & ppa
                        If (plus1 * plus2 * plus3) = 1 Then
                            ' The combined fraction has two factors below the bar, b1 and a2, the
                            ' same factors as b3m before reduction.
                            stkota(x + 10) = "+Í#" & a.ToString & "× " & b2.ToString & "× " & a1.ToString & "/" & b1.ToString & "× " & a2.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        Else
                            stkota(x + 10) = "-Í#" & a.ToString & "× " & b2.ToString & "× " & a1.ToString & "/" & b1.ToString & "× " & a2.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        End If
                    ' Problem 6 uses the same draws and the same answer parts as problem 5. Only
                    ' the text order differs, with the division placed last.
                    Case 6
                        Do
                            Do
                                a = rnd.Next(2, 17)
                            Loop Until a <> 11 And a <> 13
                            '真分数1
                            Do
                                b1 = rnd.Next(1, 17)
                                b2 = rnd.Next(1, 17)
                                b3b1 = b1
                                b3m = b2
                                c = 1
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                b1 = b3b1 / c
                                b2 = b3m / c
                            Loop Until b2 > 1 And b1 > 1
                            '真分数2
                            Do
                                a1 = rnd.Next(1, 17)
                                a2 = rnd.Next(1, 17)
                                b3b1 = a1
                                b3m = a2
                                c = 1
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                a1 = b3b1 / c
                                a2 = b3m / c
                            Loop Until a2 > 1 And a1 > 1

                            '約分して整数になるところまで調べる（分子と分母に共通な因数があればそれで割る）
                            b3b1 = a * b2 * a1
                            ' a × a1/a2 ÷ b1/b2 gives a × a1 × b2 over a2 × b1.
                            b3m = b1 * a2
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                        Loop Until b3m = 1 And b3b1 <= 100
                        If plus1 = 1 Then
                            mpa = a.ToString
                        Else
                            mpa = "(" & mo1 & "" & a.ToString & ")"
                        End If
                        If plus2 = 1 Then
                            pmm = "#" & b1.ToString & "/" & b2.ToString & "#"
                        Else
                            pmm = "Í" & mo2 & "#" & b1.ToString & "/" & b2.ToString & "#Ì"
                        End If
                        If plus2 = 1 Then
                            mmm = "#" & b2.ToString & "/" & b1.ToString & "#"
                        Else
                            mmm = "Í" & mo2 & "#" & b2.ToString & "/" & b1.ToString & "#Ì"
                        End If
                        If plus3 = 1 Then
                            ppa = "#" & a1.ToString & "/" & a2.ToString & "#"
                        Else
                            ppa = "Í" & mo3 & "#" & a1.ToString & "/" & a2.ToString & "#Ì"
                        End If
                        If plus3 = 1 Then
                            ppm = "#" & a2.ToString & "/" & a1.ToString & "#"
                        Else
                            ppm = "Í" & mo3 & "#" & a2.ToString & "/" & a1.ToString & "#Ì"
                        End If
                        monst(x) = mpa & "×" & ppa & "÷" & pmm
                        mkota(x) = (plus1 * plus2 * plus3) * b3b1.ToString
                        ' Only the division is rewritten, so a1/a2 stays as ppa and the reciprocal
                        ' mmm comes last.
                        stkota(x) = mpa & "×" & ppa & "×" & mmm
                        If (plus1 * plus2 * plus3) = 1 Then
                            stkota(x + 10) = "+Í#" & a.ToString & "× " & a1.ToString & "× " & b2.ToString & "/" & a2.ToString & "× " & b1.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        Else
                            stkota(x + 10) = "-Í#" & a.ToString & "× " & a1.ToString & "× " & b2.ToString & "/" & a2.ToString & "× " & b1.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        End If
                    ' Problem 7 divides by both fractions, so both are inverted in the answer
                    ' parts. In problems 5 and 6 only b1/b2 is inverted.
                    Case 7
                        Do
                            Do
                                a = rnd.Next(2, 17)
                            Loop Until a <> 11 And a <> 13
                            '真分数1
                            Do
                                b1 = rnd.Next(1, 17)
                                b2 = rnd.Next(1, 17)
                                b3b1 = b1
                                b3m = b2
                                c = 1
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                b1 = b3b1 / c
                                b2 = b3m / c
                            Loop Until b2 > 1 And b1 > 1
                            '真分数2
                            Do
                                a1 = rnd.Next(1, 17)
                                a2 = rnd.Next(1, 17)
                                b3b1 = a1
                                b3m = a2
                                c = 1
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                a1 = b3b1 / c
                                a2 = b3m / c
                            Loop Until a2 > 1 And a1 > 1

                            '約分して整数になるところまで調べる（分子と分母に共通な因数があればそれで割る）
                            b3b1 = a * b2 * a2
                            ' Dividing by both fractions flips both, giving a × b2 × a2 over b1 ×
                            ' a1.
                            b3m = b1 * a1
                            ' Example: 6 ÷ 3/2 ÷ 2/5 gives 60 over 6. This pass takes c = 6,
                            ' leaving 10 over 1. The second search then finds only c = 1, so the
                            ' answer is 10.
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                        Loop Until b3m = 1 And b3b1 <= 100
                        If plus1 = 1 Then
                            mpa = a.ToString
                        Else
                            mpa = "(" & mo1 & "" & a.ToString & ")"
                        End If
                        If plus2 = 1 Then
                            pmm = "#" & b1.ToString & "/" & b2.ToString & "#"
                        Else
                            pmm = "Í" & mo2 & "#" & b1.ToString & "/" & b2.ToString & "#Ì"
                        End If
                        If plus2 = 1 Then
                            mmm = "#" & b2.ToString & "/" & b1.ToString & "#"
                        Else
                            mmm = "Í" & mo2 & "#" & b2.ToString & "/" & b1.ToString & "#Ì"
                        End If
                        If plus3 = 1 Then
                            ppa = "#" & a1.ToString & "/" & a2.ToString & "#"
                        Else
                            ppa = "Í" & mo3 & "#" & a1.ToString & "/" & a2.ToString & "#Ì"
                        End If
                        If plus3 = 1 Then
                            ppm = "#" & a2.ToString & "/" & a1.ToString & "#"
                        Else
                            ppm = "Í" & mo3 & "#" & a2.ToString & "/" & a1.ToString & "#Ì"
                        End If
                        monst(x) = mpa & "÷" & pmm & "÷" & ppa
                        mkota(x) = (plus1 * plus2 * plus3) * b3b1.ToString
                        ' Both divisions become multiplications, so both reciprocals (mmm and ppm)
                        ' appear in this step.
                        stkota(x) = mpa & "×" & mmm & "×" & ppm
                        If (plus1 * plus2 * plus3) = 1 Then
                            ' The top holds a, b2 and a2 and the bottom holds b1 and a1, the same
                            ' factors as b3b1 and b3m before reduction.
                            stkota(x + 10) = "+Í#" & a.ToString & "× " & b2.ToString & "× " & a2.ToString & "/" & b1.ToString & "× " & a1.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        Else
                            stkota(x + 10) = "-Í#" & a.ToString & "× " & b2.ToString & "× " & a2.ToString & "/" & b1.ToString & "× " & a1.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        End If
                    ' Problem 8 combines a squared divisor fraction with a second fraction
                    ' multiplied on. It is the only form that rejects two identical fractions.
                    Case 8
                        Do
                            Do
                                a = rnd.Next(2, 17)
                            Loop Until a <> 11 And a <> 13
                            '真分数1
                            Do
                                ' onaji is reused here as the repeat flag. The sign check that
                                ' used it has already passed for this problem.
                                onaji = False
                                Do
                                    b1 = rnd.Next(1, 17)
                                    b2 = rnd.Next(1, 17)
                                    b3b1 = b1
                                    b3m = b2
                                    c = 1
                                    For i = 1 To 16
                                        If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                            c = i
                                        End If
                                    Next
                                    b1 = b3b1 / c
                                    b2 = b3m / c
                                Loop Until b2 > 1 And b1 > 1
                                '真分数2
                                Do
                                    a1 = rnd.Next(1, 17)
                                    a2 = rnd.Next(1, 17)
                                    b3b1 = a1
                                    b3m = a2
                                    c = 1
                                    For i = 1 To 16
                                        If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                            c = i
                                        End If
                                    Next
                                    a1 = b3b1 / c
                                    a2 = b3m / c
                                Loop Until a2 > 1 And a1 > 1
                                ' Draw both fractions again when they come out identical, so the
                                ' two fractions in the problem always differ.
                                If b1 = a1 And b2 = a2 Then
                                    ' Setting the flag sends control back to draw both fractions
                                    ' again. a and the three signs stay as they were drawn.
                                    onaji = True
                                End If
                            Loop Until onaji = False

                            '約分して整数になるところまで調べる（分子と分母に共通な因数があればそれで割る）
                            b3b1 = a * b2 * b2 * a1
                            ' a ÷ (b1/b2)² × a1/a2 gives a × b2² × a1 over b1² × a2. The numerator
                            ' can reach 65536, still well within Integer.
                            b3m = b1 * b1 * a2
                            ' Example: 2 ÷ (3/2)² × 9/4 gives 72 over 36. The first pass takes c =
                            ' 12, leaving 6 over 3, and the second takes c = 3, giving the answer
                            ' 2. b3m can reach 4096 here, so a factor may remain after both passes
                            ' and force a redraw.
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                        Loop Until b3m = 1 And b3b1 <= 100
                        If plus1 = 1 Then
                            mpa = a.ToString
                        Else
                            mpa = "(" & mo1 & "" & a.ToString & ")"
                        End If
                        If plus2 = 1 Then
                            ' As in problems 3 and 4, the squared fraction takes the outer markers
                            ' whatever its sign. The fraction ppa below takes them only when it is
                            ' negative.
                            pmm = "Í#" & b1.ToString & "/" & b2.ToString & "#Ì"
                        Else
                            pmm = "Í" & mo2 & "#" & b1.ToString & "/" & b2.ToString & "#Ì"
                        End If
                        If plus2 = 1 Then
                            mmm = "Í#" & b2.ToString & "/" & b1.ToString & "#Ì"
                        Else
                            mmm = "Í" & mo2 & "#" & b2.ToString & "/" & b1.ToString & "#Ì"
                        End If
                        If plus3 = 1 Then
                            ppa = "#" & a1.ToString & "/" & a2.ToString & "#"
                        Else
                            ppa = "Í" & mo3 & "#" & a1.ToString & "/" & a2.ToString & "#Ì"
                        End If
                        If plus3 = 1 Then
                            ppm = "#" & a2.ToString & "/" & a1.ToString & "#"
                        Else
                            ppm = "Í" & mo3 & "#" & a2.ToString & "/" & a1.ToString & "#Ì"
                        End If
                        monst(x) = mpa & "÷" & pmm & "Ò×" & ppa
                        ' As in problem 4, plus2 counts twice, so the squared fraction never
                        ' changes the sign.
                        mkota(x) = (plus1 * plus2 * plus3 * plus2) * b3b1.ToString
                        stkota(x) = mpa & "×" & mmm & "Ò×" & ppa
                        If (plus1 * plus2 * plus3 * plus2) = 1 Then
                            ' b2 and b1 carry "^" for their squares, while a1 and a2 appear once.
                            ' This matches the factors in b3b1 and b3m.
                            stkota(x + 10) = "+Í#" & a.ToString & "× " & b2.ToString & "^× " & a1.ToString & "/" & b1.ToString & "^× " & a2.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        Else
                            stkota(x + 10) = "-Í#" & a.ToString & "× " & b2.ToString & "^× " & a1.ToString & "/" & b1.ToString & "^× " & a2.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        End If
                    ' Problem 9 draws three reduced fractions and divides by the last two, so
                    ' every operand, including the first, is a fraction.
                    Case 9
                        Do
                            '真分数1
                            Do
                                ' The first factor is itself a reduced fraction a/c1 instead of a
                                ' whole number, with both parts at least 2.
                                a = rnd.Next(1, 17)
                                ' c1 is drawn only here. It feeds the denominator of the answer
                                ' and of the combined fraction step.
                                c1 = rnd.Next(1, 17)
                                b3b1 = a
                                b3m = c1
                                c = 1
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                a = b3b1 / c
                                c1 = b3m / c
                            Loop Until c1 > 1 And a > 1
                            '真分数2
                            Do
                                b1 = rnd.Next(1, 17)
                                b2 = rnd.Next(1, 17)
                                b3b1 = b1
                                b3m = b2
                                c = 1
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                b1 = b3b1 / c
                                b2 = b3m / c
                            Loop Until b2 > 1 And b1 > 1
                            '真分数2
                            Do
                                ' Like the other fractions, a1/a2 is reduced in full and kept only
                                ' when both parts exceed 1.
                                a1 = rnd.Next(1, 17)
                                a2 = rnd.Next(1, 17)
                                b3b1 = a1
                                b3m = a2
                                c = 1
                                For i = 1 To 16
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                a1 = b3b1 / c
                                a2 = b3m / c
                            Loop Until a2 > 1 And a1 > 1

                            '約分して整数になるところまで調べる（分子と分母に共通な因数があればそれで割る）
                            b3b1 = a * b2 * a2
                            ' a/c1 ÷ b1/b2 ÷ a1/a2 gives a × b2 × a2 over c1 × b1 × a1.
                            b3m = b1 * a1 * c1
                            ' The denominator c1 × b1 × a1 can reach 4096, so the two passes below
                            ' may still leave a factor. The loop then draws all three fractions
                            ' again.
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                            ' Example of why the second pass is needed: 9/2 ÷ 3/4 ÷ 3/2 gives 72
                            ' over 18. The first pass takes c = 9, leaving 8 over 2, and this pass
                            ' takes c = 2, giving the answer 4.
                            c = 1
                            For i = 1 To 16
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                        Loop Until b3m = 1 And b3b1 <= 100

                        ' When plus1 is −1, the minus goes inside the markers of the first
                        ' fraction, as mo2 and mo3 do for the others.
                        If plus1 = 1 Then
                            ' A positive first fraction carries only the inner markers, the same
                            ' layout that pmm and ppa use when positive.
                            mpa = "#" & a.ToString & "/" & c1.ToString & "#"
                        Else
                            mpa = "Í-#" & a.ToString & "/" & c1.ToString & "#Ì"
                        End If
                        If plus2 = 1 Then
                            pmm = "#" & b1.ToString & "/" & b2.ToString & "#"
                        Else
                            pmm = "Í" & mo2 & "#" & b1.ToString & "/" & b2.ToString & "#Ì"
                        End If
                        If plus2 = 1 Then
                            mmm = "#" & b2.ToString & "/" & b1.ToString & "#"
                        Else
                            mmm = "Í" & mo2 & "#" & b2.ToString & "/" & b1.ToString & "#Ì"
                        End If
                        If plus3 = 1 Then
                            ppa = "#" & a1.ToString & "/" & a2.ToString & "#"
                        Else
                            ppa = "Í" & mo3 & "#" & a1.ToString & "/" & a2.ToString & "#Ì"
                        End If
                        If plus3 = 1 Then
                            ppm = "#" & a2.ToString & "/" & a1.ToString & "#"
                        Else
                            ppm = "Í" & mo3 & "#" & a2.ToString & "/" & a1.ToString & "#Ì"
                        End If
                        monst(x) = mpa & "÷" & pmm & "÷" & ppa
                        mkota(x) = (plus1 * plus2 * plus3) * b3b1.ToString
                        ' Both divisions become multiplications by reciprocals, while the first
                        ' fraction mpa stays as it is.
                        stkota(x) = mpa & "×" & mmm & "×" & ppm
                        If (plus1 * plus2 * plus3) = 1 Then
                            ' The bottom lists c1, b1 and a1 in that order, the same factors as
                            ' b3m before reduction.
                            stkota(x + 10) = "+Í#" & a.ToString & "× " & b2.ToString & "× " & a2.ToString & "/" & c1.ToString & "× " & b1.ToString & "× " & a1.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        Else
                            stkota(x + 10) = "-Í#" & a.ToString & "× " & b2.ToString & "× " & a2.ToString & "/" & c1.ToString & "× " & b1.ToString & "× " & a1.ToString & "#Ì"
                            stkota(x + 20) = mkota(x)
                        End If
                    Case 10
                        ' Problem 10 takes one of two forms with equal chance: a² ÷ b1 ÷ a1 or a²
                        ' ÷ b1 × a1.
                        If rnd.Next(0, 2) < 1 Then
                            Do
                                ' Bounds are smaller here (a is 2 to 9, the others 2 to 10), and
                                ' the three numbers must all differ.
                                a = rnd.Next(2, 10)
                                b1 = rnd.Next(2, 11)
                                a1 = rnd.Next(2, 11)
                            Loop Until a <> b1 And b1 <> a1 And a1 <> a

                            ' The first number is squared, so plus1 enters the sign twice and
                            ' never changes it. Only plus2 and plus3 decide the sign.
                            b3b1 = a * a
                            ' a² ÷ b1 ÷ a1 gives a² over b1 × a1. Example: 3² ÷ 2 ÷ 5 gives 9 over
                            ' 10. No i up to 10 divides both except 1, so the answer stays the
                            ' fraction 9/10.
                            b3m = b1 * a1

                            c = 1
                            ' Unlike problems 1 to 9, there is no retry: the answer may stay a
                            ' fraction, and the search tries divisors only up to 10, twice.
                            ' Example: 6² ÷ 4 ÷ 9 gives 36 over 36. The first pass takes c = 9,
                            ' leaving 4 over 4, and the second takes c = 4, giving 1.
                            For i = 1 To 10
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                            c = 1
                            For i = 1 To 10
                                If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                    c = i
                                End If
                            Next
                            b3b1 = b3b1 / c
                            b3m = b3m / c
                            ' This form writes the minus directly inside the parentheses; mo1 to
                            ' mo3 are not read anywhere in problem 10.
                            If plus1 = 1 Then
                                mpa = a.ToString
                            Else
                                mpa = "(-" & a.ToString & ")"
                            End If
                            If plus2 = 1 Then
                                pmm = b1.ToString
                            Else
                                pmm = "(-" & b1.ToString & ")"
                            End If
                            If plus3 = 1 Then
                                ppa = a1.ToString
                            Else
                                ppa = "(-" & a1.ToString & ")"
                            End If
                            ' The "^" after the first number matches a × a in b3b1. It is the same
                            ' mark the steps use for squared factors.
                            monst(x) = mpa & "^÷" & pmm & "÷" & ppa
                            ' A denominator of 1 gives a plain whole-number answer; otherwise the
                            ' answer is written as a fraction with the sign in front.
                            If b3m = 1 Then
                                ' With plus2 = −1 and plus3 = 1 the product is −1 whatever plus1
                                ' is, so the answer text gets a leading minus.
                                If (plus1 * plus1 * plus2 * plus3) = 1 Then
                                    mkota(x) = b3b1.ToString
                                Else
                                    mkota(x) = "-" & b3b1.ToString
                                End If
                            Else
                                If (plus1 * plus1 * plus2 * plus3) = 1 Then
                                    ' In both the whole-number and the fraction answer, the sign
                                    ' is placed in front of the fraction markers and never between
                                    ' them.
                                    mkota(x) = "#" & b3b1.ToString & "/" & b3m.ToString & "#"
                                Else
                                    mkota(x) = "-#" & b3b1.ToString & "/" & b3m.ToString & "#"
                                End If
                            End If
                            If (plus1 * plus1 * plus2 * plus3) = 1 Then
                                ' This form has only two steps: one combined fraction here, then
                                ' the answer at x + 10.
                                stkota(x) = "+Í#" & a.ToString & "^/" & b1.ToString & "× " & a1.ToString & "#Ì"
                            Else
                                stkota(x) = "-Í#" & a.ToString & "^/" & b1.ToString & "× " & a1.ToString & "#Ì"
                            End If
                            ' This form has one step fewer than problems 1 to 9, so the answer
                            ' sits at x + 10 instead of x + 20.
                            stkota(x + 10) = mkota(x)
                            ' The third step slot is set empty because this form has no third
                            ' step.
                            stkota(x + 20) = ""
                        Else
                            ' Redraw until both parts of the reduced answer are below 100. mkota
                            ' is rebuilt on every pass, so it always matches the accepted draw.
                            Do
                                ' The inner loop only enforces three different numbers. The outer
                                ' loop then checks the size of the reduced answer.
                                Do
                                    a = rnd.Next(2, 10)
                                    Do
                                        ' b1 ranges 2 to 40 here, wider than a and a1.
                                        b1 = rnd.Next(2, 41)
                                    Loop Until b1 <> 11 And b1 <> 13 And b1 <> 17 And b1 <> 19 And b1 <> 23 And b1 <> 29 And b1 <> 31 And b1 <> 37
                                    ' a1 ranges from 2 to 10 and a from 2 to 9, so the numerator
                                    ' a² × a1 is at most 810 before reduction.
                                    a1 = rnd.Next(2, 11)
                                Loop Until a <> b1 And b1 <> a1 And a1 <> a

                                ' a² ÷ b1 × a1 gives a² × a1 over b1. Example: 3² ÷ 6 × 4 gives 36
                                ' over 6, c = 6, answer 6.
                                b3b1 = a * a * a1
                                b3m = b1

                                c = 1
                                For i = 1 To 10
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                b3b1 = b3b1 / c
                                b3m = b3m / c
                                ' Example: 2² ÷ 12 × 3 gives 12 over 12. The first pass takes c =
                                ' 6, leaving 2 over 2, and this pass takes c = 2, giving 1.
                                c = 1
                                For i = 1 To 10
                                    If b3b1 Mod i = 0 And b3m Mod i = 0 Then
                                        c = i
                                    End If
                                Next
                                b3b1 = b3b1 / c
                                b3m = b3m / c
                                If plus1 = 1 Then
                                    mpa = a.ToString
                                Else
                                    mpa = "(-" & a.ToString & ")"
                                End If
                                If plus2 = 1 Then
                                    pmm = b1.ToString
                                Else
                                    pmm = "(-" & b1.ToString & ")"
                                End If
                                If plus3 = 1 Then
                                    ppa = a1.ToString
                                Else
                                    ppa = "(-" & a1.ToString & ")"
                                End If
                                ' The problem reads a² ÷ b1 × a1, so the denominator of the answer
                                ' comes only from b1.
                                monst(x) = mpa & "^÷" & pmm & "×" & ppa
                                If b3m = 1 Then
                                    If (plus1 * plus1 * plus2 * plus3) = 1 Then
                                        mkota(x) = b3b1.ToString
                                    Else
                                        mkota(x) = "-" & b3b1.ToString
                                    End If
                                Else
                                    If (plus1 * plus1 * plus2 * plus3) = 1 Then
                                        mkota(x) = "#" & b3b1.ToString & "/" & b3m.ToString & "#"
                                    Else
                                        mkota(x) = "-#" & b3b1.ToString & "/" & b3m.ToString & "#"
                                    End If
                                End If
                            Loop Until b3b1 < 100 And b3m < 100

                            ' The combined fraction puts a² and a1 over b1, matching b3b1 and b3m
                            ' before reduction.
                            If (plus1 * plus1 * plus2 * plus3) = 1 Then
                                stkota(x) = "+Í#" & a.ToString & "^× " & a1.ToString & "/" & b1.ToString & "#Ì"
                            Else
                                stkota(x) = "-Í#" & a.ToString & "^× " & a1.ToString & "/" & b1.ToString & "#Ì"
                            End If
                            ' As in the first form, the answer is the second and last step.
                            stkota(x + 10) = mkota(x)
                            stkota(x + 20) = ""
                        End If

                End Select

                ' x advances only after the Select Case has stored problem x, so each slot of
                ' monst and mkota from 1 to 10 is filled once per call.
                x = x + 1
                ' This is the only way out of the loop, so exactly ten problems are made.
                If x > 10 Then
                    Exit Do
                End If
            End If

        Loop
        ' The heading goes at the top. Problem i is drawn 55 × i below it, so (1) is at 55 and
        ' (10) at 550, inside the 610-high area cleared above.
        Gyou2(0, 0, monst(0), 15)
        ' i is reused as the line number, so the lines begin with (1) through (10).
        For i = 1 To 10
            ' With RadioButton5 checked, each line also shows "=" and the answer; otherwise only
            ' the problem is drawn.
            If RadioButton5.Checked Then
                ' The line reads "(i) problem=answer", with mkota(i) joined as text after the "=".
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i) & "=" & mkota(i), 15)
            Else
                ' Drawn at the same position and with the same last argument as the answer form,
                ' so the two layouts line up line for line.
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 15)
            End If
        Next
        ' Assigned after every line is drawn, so the picture box shows the finished sheet.
        PictureBox1.Image = img
    End Sub
End Class
