' Builds and draws a worksheet of ten random signed multiply-and-divide exercises that mix
' integers and fractions. Mon3 resets state through Syoki, clears the drawing surface, then loops
' until ten accepted problems are stored. For each problem it fills three shared arrays: monst
' holds the problem text, mkota the answer text, and stkota up to three worked steps at indexes i,
' i+10 and i+20. Every operand is drawn from rnd and reduced with a bounded common-divisor search.
' Drawing problems are rejected and retried until the answer fits the template's limits. Finally
' each row is rendered with Gyou2, with answers shown only when RadioButton5 is checked, and img
' is handed to PictureBox1.
Partial Public Class Form31

    ''' <summary>
    ''' Fills indexes 0 to 10 of monst and mkota, and indexes 1 to 30 of stkota, then draws them.
    ''' Syoki runs first, and the arrays are written before anything is drawn from them.
    ''' </summary>
    Sub Mon3()
        Syoki()
        miti(1) = 1
        ' u, n, o, t, m and s are the operand numbers. x and c carry the answer's numerator and
        ' denominator while it is reduced. u3 is the common divisor found in each pass. k, y and z
        ' are the signs (+1 or -1) of the first, second and third operand.
        Dim u, o, m, k, s, t, n, i, y, z, x, c, u3 As Integer
        ' sei, kou and mae are the display text of the first, second and third operand. mk1 and
        ' mk2 are the reciprocal texts used in the worked step.
        Dim sei, mae, kou As String
        sei = ""
        mae = ""
        kou = ""
        Dim mk1, mk2 As String
        ' Each sign prefix is "-" exactly when its matching sign variable is -1, so the text and
        ' the arithmetic stay in step.
        Dim st2, st3, st5 As String

        st2 = ""
        st3 = ""
        st5 = ""

        ' Clears a 600 by 610 area before drawing. The tenth row is drawn at y = 550, so every row
        ' falls inside the cleared region.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        ' Slot 0 is the heading drawn above the problems. Problems themselves occupy slots 1 to
        ' 10.
        monst(0) = "次の計算をしなさい。"
        ' Used as a flag, with 0 and 1 converted to False and True. It marks a rejected sign draw
        ' here and a duplicate fraction pair in case 8.
        Dim tasu As Boolean = 0


        ' i is the index of the next problem to store. It advances only when a template actually
        ' produced a problem.
        i = 1
        Do

            tasu = 0

            ' rnd.Next(0, 2) returns 0 or 1, so each of the three operands is negative with even
            ' odds.
            If rnd.Next(0, 2) < 1 Then
                k = -1
                st2 = "-"
            Else
                k = 1
                st2 = ""
            End If
            If rnd.Next(0, 2) < 1 Then
                y = -1
                st3 = "-"
            Else
                y = 1
                st3 = ""
            End If
            If rnd.Next(0, 2) < 1 Then
                z = -1
                st5 = "-"
            Else
                z = 1
                st5 = ""
            End If


            ' An all-positive draw is rejected and the Do loop re-rolls without advancing i. As a
            ' result, every stored problem has at least one negative operand.
            If k = 1 And y = 1 And z = 1 Then tasu = 1
            If tasu = 0 Then


                ' The upper bound of rnd.Next is exclusive, so this picks one of the eleven
                ' templates 1 to 11 with equal chance.
                Select Case rnd.Next(1, 12)
                    Case 1


                        ' Template: u ÷ (o/t) × m. The outer loop redraws everything until the
                        ' answer is a whole number no larger than 100.
                        Do

                            Do
                                ' Integer operand from 2 to 16, skipping 11 and 13.
                                u = rnd.Next(2, 17)
                            Loop Until u <> 11 And u <> 13

                            Do

                                o = rnd.Next(1, 17)
                                t = rnd.Next(1, 17)

                                ' Reduces o/t to lowest terms. Both values are at most 16, so the
                                ' largest j up to 16 dividing both is their greatest common
                                ' divisor. Example: o=12 and t=8 give u3=4, leaving 3/2. The draw
                                ' repeats while either part is 1, so the operand is never a whole
                                ' number or a unit fraction.
                                x = o
                                c = t
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                o = x / u3
                                t = c / u3
                            Loop Until t <> 1 And o <> 1

                            Do
                                m = rnd.Next(2, 17)
                            Loop Until m <> 11 And m <> 13

                            ' Dividing by o/t is multiplying by t/o, so the answer is u·t·m over
                            ' o. Example: u=6, o/t=3/2, m=4 gives 48/3. The gcd 3 reduces this to
                            ' 16/1, which is accepted.
                            x = u * t * m
                            c = o
                            u3 = 1

                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next

                            ' Here c starts as o, which is 16 or less, so one pass finds the full
                            ' common divisor. The loop exit needs c to reach 1, that is, o
                            ' dividing u·t·m.
                            x = x / u3
                            c = c / u3

                        Loop Until c = 1 And x <= 100
                        ' Negative integer operands are shown in parentheses with the minus sign
                        ' inside.
                        If k = 1 Then sei = u.ToString Else sei = "(" & st2 & u.ToString & ")"
                        If z = 1 Then mae = m.ToString Else mae = "(" & st5 & m.ToString & ")"
                        ' The # pair encloses the fraction text. A negative fraction is
                        ' additionally enclosed in the Í and Ì pair, with the minus sign placed
                        ' before the fraction.
                        If y = 1 Then kou = "#" & o.ToString + "/" + t.ToString & "#" Else kou = "Í" & st3 & "#" & o.ToString & "/" & t.ToString & "#Ì"
                        ' mk1 is the reciprocal t/o with the same sign. It is used in the step
                        ' that replaces division by multiplication.
                        If y = 1 Then mk1 = "#" & t.ToString + "/" + o.ToString & "#" Else mk1 = "Í" & st3 & "#" & t.ToString & "/" & o.ToString & "#Ì"
                        monst(i) = sei & "÷" & kou & "×" & mae
                        ' The sign of the answer is the product of all three signs. Example: k=-1,
                        ' y=1, z=-1 with x=16 stores 16.
                        mkota(i) = k * y * z * x.ToString
                        ' First worked step: the same expression with ÷ (o/t) rewritten as ×
                        ' (t/o).
                        stkota(i) = sei & "×" & mk1 & "×" & mae
                        ' Second step is a single signed fraction of all factors. Third step is
                        ' the answer. The steps sit 10 apart, which fits because i never exceeds
                        ' 10.
                        If k * y * z = 1 Then
                            stkota(i + 10) = "+Í#" & u.ToString & "× " & t.ToString & "× " & m.ToString & "/" & o.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        Else
                            stkota(i + 10) = "-Í#" & u.ToString & "× " & t.ToString & "× " & m.ToString & "/" & o.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        End If
                    ' Template: u × m ÷ (o/t). The generation and arithmetic are identical to case
                    ' 1; only the operand order in the text differs.
                    Case 2

                        Do

                            Do
                                u = rnd.Next(2, 17)
                            Loop Until u <> 11 And u <> 13

                            Do

                                o = rnd.Next(1, 17)
                                t = rnd.Next(1, 17)

                                x = o
                                c = t
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                o = x / u3
                                t = c / u3
                            Loop Until t <> 1 And o <> 1

                            Do
                                m = rnd.Next(2, 17)
                            Loop Until m <> 11 And m <> 13

                            x = u * t * m
                            c = o
                            u3 = 1

                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next

                            x = x / u3
                            c = c / u3

                        Loop Until c = 1 And x <= 100
                        If k = 1 Then sei = u.ToString Else sei = "(" & st2 & u.ToString & ")"
                        If z = 1 Then mae = m.ToString Else mae = "(" & st5 & m.ToString & ")"
                        If y = 1 Then kou = "#" & o.ToString + "/" + t.ToString & "#" Else kou = "Í" & st3 & "#" & o.ToString & "/" & t.ToString & "#Ì"
                        If y = 1 Then mk1 = "#" & t.ToString + "/" + o.ToString & "#" Else mk1 = "Í" & st3 & "#" & t.ToString & "/" & o.ToString & "#Ì"
                        ' The problem and worked-step text put m before the fraction to match this
                        ' template's order.
                        monst(i) = sei & "×" & mae & "÷" & kou
                        mkota(i) = k * y * z * x.ToString
                        stkota(i) = sei & "×" & mae & "×" & mk1
                        If k * y * z = 1 Then
                            ' The combined fraction lists m before t, following the order in the
                            ' problem text.
                            stkota(i + 10) = "+Í#" & u.ToString & "× " & m.ToString & "× " & t.ToString & "/" & o.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        Else
                            stkota(i + 10) = "-Í#" & u.ToString & "× " & m.ToString & "× " & t.ToString & "/" & o.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        End If

                    ' Template: u × m ÷ (o/t) with the Ò marker after the fraction. The arithmetic
                    ' below uses t and o twice, and the sign of y twice.
                    Case 3
                        Do

                            Do
                                u = rnd.Next(2, 17)
                            Loop Until u <> 11 And u <> 13

                            Do

                                o = rnd.Next(1, 17)
                                t = rnd.Next(1, 17)

                                x = o
                                c = t
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                o = x / u3
                                t = c / u3
                            Loop Until t <> 1 And o <> 1

                            Do
                                m = rnd.Next(2, 17)
                            Loop Until m <> 11 And m <> 13

                            ' The denominator is o·o, which can reach 256. The divisor search
                            ' still stops at 16, so a problem is accepted only when that search
                            ' brings c down to 1.
                            x = u * t * m * t
                            c = o * o
                            u3 = 1

                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next

                            x = x / u3
                            c = c / u3

                        Loop Until c = 1 And x <= 100
                        If k = 1 Then sei = u.ToString Else sei = "(" & st2 & u.ToString & ")"
                        If z = 1 Then mae = m.ToString Else mae = "(" & st5 & m.ToString & ")"
                        ' In this template the fraction is enclosed in Í and Ì even when positive,
                        ' so the Ò that follows applies to the whole fraction.
                        If y = 1 Then kou = "Í#" & o.ToString + "/" + t.ToString & "#Ì" Else kou = "Í" & st3 & "#" & o.ToString & "/" & t.ToString & "#Ì"
                        If y = 1 Then mk1 = "Í#" & t.ToString + "/" + o.ToString & "#Ì" Else mk1 = "Í" & st3 & "#" & t.ToString & "/" & o.ToString & "#Ì"
                        monst(i) = sei & "×" & mae & "÷" & kou & "Ò"
                        ' y appears twice, so the sign equals k·z and the divisor's own sign
                        ' cancels. Example: k=1, y=-1, z=1 gives a positive answer.
                        mkota(i) = k * y * z * y * x.ToString
                        stkota(i) = sei & "×" & mae & "×" & mk1 & "Ò"
                        If k * y * z * y = 1 Then
                            ' The ^ after t and o in this step matches the doubled t and o in the
                            ' arithmetic.
                            stkota(i + 10) = "+Í#" & u.ToString & "× " & m.ToString & "× " & t.ToString & "^/" & o.ToString & "^#Ì"
                            stkota(i + 20) = mkota(i)
                        Else
                            stkota(i + 10) = "-Í#" & u.ToString & "× " & m.ToString & "× " & t.ToString & "^/" & o.ToString & "^#Ì"
                            stkota(i + 20) = mkota(i)
                        End If

                    ' Template: u ÷ (o/t) with Ò, then × m. The values are the same as case 3 with
                    ' the multiplier moved to the end.
                    Case 4
                        Do

                            Do
                                u = rnd.Next(2, 17)
                            Loop Until u <> 11 And u <> 13

                            Do

                                o = rnd.Next(1, 17)
                                t = rnd.Next(1, 17)

                                x = o
                                c = t
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                o = x / u3
                                t = c / u3
                            Loop Until t <> 1 And o <> 1

                            Do
                                m = rnd.Next(2, 17)
                            Loop Until m <> 11 And m <> 13

                            x = u * t * m * t
                            c = o * o
                            u3 = 1

                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next

                            x = x / u3
                            c = c / u3

                        Loop Until c = 1 And x <= 100
                        If k = 1 Then sei = u.ToString Else sei = "(" & st2 & u.ToString & ")"
                        If z = 1 Then mae = m.ToString Else mae = "(" & st5 & m.ToString & ")"
                        If y = 1 Then kou = "Í#" & o.ToString + "/" + t.ToString & "#Ì" Else kou = "Í" & st3 & "#" & o.ToString & "/" & t.ToString & "#Ì"
                        If y = 1 Then mk1 = "Í#" & t.ToString + "/" + o.ToString & "#Ì" Else mk1 = "Í" & st3 & "#" & t.ToString & "/" & o.ToString & "#Ì"
                        monst(i) = sei & "÷" & kou & "Ò×" & mae
                        ' Same sign rule as case 3, with y counted twice, written in a different
                        ' factor order.
                        mkota(i) = k * y * y * z * x.ToString
                        stkota(i) = sei & "×" & mk1 & "Ò×" & mae
                        If k * y * z * y = 1 Then
                            stkota(i + 10) = "+Í#" & u.ToString & "× " & t.ToString & "^× " & m.ToString & "/" & o.ToString & "^#Ì"
                            stkota(i + 20) = mkota(i)
                        Else
                            stkota(i + 10) = "-Í#" & u.ToString & "× " & t.ToString & "^× " & m.ToString & "/" & o.ToString & "^#Ì"
                            stkota(i + 20) = mkota(i)
                        End If

                    ' Template: u ÷ (o/t) × (m/s). Both fractions are reduced, and neither may
                    ' have a part equal to 1.
                    Case 5
                        Do

                            Do
                                u = rnd.Next(2, 17)
                            Loop Until u <> 11 And u <> 13

                            Do

                                o = rnd.Next(1, 17)
                                t = rnd.Next(1, 17)

                                x = o
                                c = t
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                o = x / u3
                                t = c / u3
                            Loop Until t <> 1 And o <> 1

                            ' The second fraction is drawn and reduced exactly like o/t. Because
                            ' both m and s must end up other than 1, it is never a whole number.
                            Do

                                m = rnd.Next(1, 17)
                                s = rnd.Next(1, 17)

                                x = m
                                c = s
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                m = x / u3
                                s = c / u3
                            Loop Until s <> 1 And m <> 1


                            ' The answer is u·t·m over o·s. The denominator can exceed 16, which
                            ' is why a second reduction pass follows.
                            x = u * t * m
                            c = o * s
                            u3 = 1
                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next

                            x = x / u3
                            c = c / u3

                            ' The second pass catches common factors the first pass missed when
                            ' the true gcd is above 16. Example: 96/64 has gcd 32. The first pass
                            ' divides by 16, giving 6/4; the second divides by 2, giving 3/2.
                            u3 = 1

                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next


                            x = x / u3
                            c = c / u3

                        Loop Until c = 1 And x <= 100
                        If k = 1 Then sei = u.ToString Else sei = "(" & st2 & u.ToString & ")"
                        If y = 1 Then kou = "#" & o.ToString + "/" + t.ToString & "#" Else kou = "Í" & st3 & "#" & o.ToString & "/" & t.ToString & "#Ì"
                        If y = 1 Then mk1 = "#" & t.ToString + "/" + o.ToString & "#" Else mk1 = "Í" & st3 & "#" & t.ToString & "/" & o.ToString & "#Ì"
                        ' Here the third operand is a fraction, enclosed in Í and Ì with its sign
                        ' when negative.
                        If z = 1 Then mae = "#" & m.ToString + "/" + s.ToString & "#" Else mae = "Í" & st5 & "#" & m.ToString & "/" & s.ToString & "#Ì"
                        If z = 1 Then mk2 = "#" & s.ToString + "/" + m.ToString & "#" Else mk2 = "Í" & st5 & "#" & s.ToString & "/" & m.ToString & "#Ì"

                        monst(i) = sei & "÷" & kou & "×" & mae
                        mkota(i) = k * y * z * x.ToString
                        stkota(i) = sei & "×" & mk1 & "×" & mae
                        If k * y * z = 1 Then
                            ' Combined step: numerator u×t×m over denominator o×s, carrying the
                            ' overall sign k·y·z.
                            stkota(i + 10) = "+Í#" & u.ToString & "× " & t.ToString & "× " & m.ToString & "/" & o.ToString & "× " & s.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        Else
                            stkota(i + 10) = "-Í#" & u.ToString & "× " & t.ToString & "× " & m.ToString & "/" & o.ToString & "× " & s.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        End If

                    ' Template: u × (m/s) ÷ (o/t). The values match case 5; only the operand order
                    ' differs.
                    Case 6

                        Do

                            Do
                                u = rnd.Next(2, 17)
                            Loop Until u <> 11 And u <> 13

                            Do

                                o = rnd.Next(1, 17)
                                t = rnd.Next(1, 17)

                                x = o
                                c = t
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                o = x / u3
                                t = c / u3
                            Loop Until t <> 1 And o <> 1

                            Do

                                m = rnd.Next(1, 17)
                                s = rnd.Next(1, 17)

                                x = m
                                c = s
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                m = x / u3
                                s = c / u3
                            Loop Until s <> 1 And m <> 1


                            x = u * t * m
                            c = o * s
                            u3 = 1
                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next

                            x = x / u3
                            c = c / u3

                            u3 = 1

                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next


                            x = x / u3
                            c = c / u3

                        Loop Until c = 1 And x <= 100
                        If k = 1 Then sei = u.ToString Else sei = "(" & st2 & u.ToString & ")"
                        If y = 1 Then kou = "#" & o.ToString + "/" + t.ToString & "#" Else kou = "Í" & st3 & "#" & o.ToString & "/" & t.ToString & "#Ì"
                        If y = 1 Then mk1 = "#" & t.ToString + "/" + o.ToString & "#" Else mk1 = "Í" & st3 & "#" & t.ToString & "/" & o.ToString & "#Ì"
                        If z = 1 Then mae = "#" & m.ToString + "/" + s.ToString & "#" Else mae = "Í" & st5 & "#" & m.ToString & "/" & s.ToString & "#Ì"
                        If z = 1 Then mk2 = "#" & s.ToString + "/" + m.ToString & "#" Else mk2 = "Í" & st5 & "#" & s.ToString & "/" & m.ToString & "#Ì"

                        monst(i) = sei & "×" & mae & "÷" & kou
                        mkota(i) = k * y * z * x.ToString
                        stkota(i) = sei & "×" & mae & "×" & mk1
                        If k * y * z = 1 Then
                            ' The combined fraction follows this template's order: u×m×t over s×o.
                            stkota(i + 10) = "+Í#" & u.ToString & "× " & m.ToString & "× " & t.ToString & "/" & s.ToString & "× " & o.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        Else
                            stkota(i + 10) = "-Í#" & u.ToString & "× " & m.ToString & "× " & t.ToString & "/" & s.ToString & "× " & o.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        End If

                    ' Template: u ÷ (o/t) ÷ (m/s). Both divisors are inverted, so the answer is
                    ' u·t·s over o·m.
                    Case 7
                        Do

                            Do
                                u = rnd.Next(2, 17)
                            Loop Until u <> 11 And u <> 13

                            Do

                                o = rnd.Next(1, 17)
                                t = rnd.Next(1, 17)

                                x = o
                                c = t
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                o = x / u3
                                t = c / u3
                            Loop Until t <> 1 And o <> 1

                            Do


                                m = rnd.Next(1, 17)
                                s = rnd.Next(1, 17)

                                x = m
                                c = s
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                m = x / u3
                                s = c / u3
                            Loop Until s <> 1 And m <> 1

                            ' s goes to the numerator and m to the denominator because m/s is a
                            ' divisor here, unlike in cases 5 and 6.
                            x = u * t * s
                            c = o * m
                            u3 = 1
                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next
                            x = x / u3
                            c = c / u3


                            u3 = 1
                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next
                            x = x / u3
                            c = c / u3

                        Loop Until c = 1 And x <= 100
                        If k = 1 Then sei = u.ToString Else sei = "(" & st2 & u.ToString & ")"
                        If y = 1 Then kou = "#" & o.ToString + "/" + t.ToString & "#" Else kou = "Í" & st3 & "#" & o.ToString & "/" & t.ToString & "#Ì"
                        If y = 1 Then mk1 = "#" & t.ToString + "/" + o.ToString & "#" Else mk1 = "Í" & st3 & "#" & t.ToString & "/" & o.ToString & "#Ì"
                        If z = 1 Then mae = "#" & m.ToString + "/" + s.ToString & "#" Else mae = "Í" & st5 & "#" & m.ToString & "/" & s.ToString & "#Ì"
                        If z = 1 Then mk2 = "#" & s.ToString + "/" + m.ToString & "#" Else mk2 = "Í" & st5 & "#" & s.ToString & "/" & m.ToString & "#Ì"

                        monst(i) = sei & "÷" & kou & "÷" & mae
                        mkota(i) = k * y * z * x.ToString
                        ' The first step replaces both divisions, using the two reciprocals mk1
                        ' and mk2.
                        stkota(i) = sei & "×" & mk1 & "×" & mk2
                        If k * y * z = 1 Then
                            stkota(i + 10) = "+Í#" & u.ToString & "× " & t.ToString & "× " & s.ToString & "/" & o.ToString & "× " & m.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        Else
                            stkota(i + 10) = "-Í#" & u.ToString & "× " & t.ToString & "× " & s.ToString & "/" & o.ToString & "× " & m.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        End If

                    ' Template: u ÷ (o/t) with Ò, then × (m/s). The fraction o/t is used twice in
                    ' the arithmetic.
                    Case 8

                        Do

                            Do
                                u = rnd.Next(2, 17)
                            Loop Until u <> 11 And u <> 13

                            Do
                                ' tasu is cleared before each attempt. The pair of fractions is
                                ' redrawn while both are identical, so the two fractions in the
                                ' problem always differ.
                                tasu = 0
                                Do

                                    o = rnd.Next(1, 17)
                                    t = rnd.Next(1, 17)

                                    x = o
                                    c = t
                                    u3 = 1

                                    For j = 1 To 16
                                        If x Mod j = 0 And c Mod j = 0 Then
                                            u3 = j
                                        End If
                                    Next

                                    o = x / u3
                                    t = c / u3
                                Loop Until t <> 1 And o <> 1

                                Do


                                    m = rnd.Next(1, 17)
                                    s = rnd.Next(1, 17)

                                    x = m
                                    c = s
                                    u3 = 1

                                    For j = 1 To 16
                                        If x Mod j = 0 And c Mod j = 0 Then
                                            u3 = j
                                        End If
                                    Next

                                    m = x / u3
                                    s = c / u3
                                Loop Until s <> 1 And m <> 1
                                ' Both fractions are already in lowest terms, so equal parts mean
                                ' equal fractions.
                                If o = m And t = s Then
                                    tasu = 1
                                End If
                            Loop While tasu = True
                            ' Numerator u·t·t·m over denominator o·o·s. Two reduction passes
                            ' follow because the gcd can exceed 16.
                            x = u * t * t * m
                            c = o * o * s
                            u3 = 1
                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next
                            x = x / u3
                            c = c / u3


                            u3 = 1
                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next
                            x = x / u3
                            c = c / u3

                        Loop Until c = 1 And x <= 100
                        If k = 1 Then sei = u.ToString Else sei = "(" & st2 & u.ToString & ")"
                        If y = 1 Then kou = "Í#" & o.ToString + "/" + t.ToString & "#Ì" Else kou = "Í" & st3 & "#" & o.ToString & "/" & t.ToString & "#Ì"
                        If y = 1 Then mk1 = "Í#" & t.ToString + "/" + o.ToString & "#Ì" Else mk1 = "Í" & st3 & "#" & t.ToString & "/" & o.ToString & "#Ì"
                        If z = 1 Then mae = "#" & m.ToString + "/" + s.ToString & "#" Else mae = "Í" & st5 & "#" & m.ToString & "/" & s.ToString & "#Ì"
                        If z = 1 Then mk2 = "#" & s.ToString + "/" + m.ToString & "#" Else mk2 = "Í" & st5 & "#" & s.ToString & "/" & m.ToString & "#Ì"

                        monst(i) = sei & "÷" & kou & "Ò×" & mae
                        ' Same sign rule as case 3: y counted twice, so the overall sign reduces
                        ' to k·z.
                        mkota(i) = k * y * z * y * x.ToString
                        stkota(i) = sei & "×" & mk1 & "Ò×" & mae
                        If k * y * z * y = 1 Then
                            stkota(i + 10) = "+Í#" & u.ToString & "× " & t.ToString & "^× " & m.ToString & "/" & o.ToString & "^× " & s.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        Else
                            stkota(i + 10) = "-Í#" & u.ToString & "× " & t.ToString & "^× " & m.ToString & "/" & o.ToString & "^× " & s.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        End If
                    ' Template: (u/n) ÷ (o/t) ÷ (m/s). All three operands are fractions here.
                    Case 9


                        Do

                            Do
                                ' Unlike the other templates, u may start at 1 here. It is reduced
                                ' against n, and neither part may end at 1.
                                u = rnd.Next(1, 17)
                                n = rnd.Next(1, 17)

                                x = u
                                c = n
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                u = x / u3
                                n = c / u3
                            Loop Until n <> 1 And u <> 1

                            Do
                                o = rnd.Next(1, 17)
                                t = rnd.Next(1, 17)

                                x = o
                                c = t
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                o = x / u3
                                t = c / u3
                            Loop Until t <> 1 And o <> 1

                            Do

                                m = rnd.Next(1, 17)
                                s = rnd.Next(1, 17)

                                x = m
                                c = s
                                u3 = 1

                                For j = 1 To 16
                                    If x Mod j = 0 And c Mod j = 0 Then
                                        u3 = j
                                    End If
                                Next

                                m = x / u3
                                s = c / u3
                            Loop Until s <> 1 And m <> 1

                            ' Both divisors are inverted: numerator u·t·s over denominator n·o·m.
                            x = u * t * s
                            c = o * m * n
                            u3 = 1
                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next

                            x = x / u3
                            c = c / u3


                            u3 = 1
                            For j = 1 To 16
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next
                            x = x / u3
                            c = c / u3

                        Loop Until c = 1 And x <= 100
                        ' The negative form writes "-" directly. That equals st2 whenever k is -1,
                        ' so the text still matches the sign.
                        If k = 1 Then sei = "#" & u.ToString + "/" + n.ToString & "#" Else sei = "Í-" & "#" & u.ToString & "/" & n.ToString & "#Ì"
                        If y = 1 Then kou = "#" & o.ToString + "/" + t.ToString & "#" Else kou = "Í" & st3 & "#" & o.ToString & "/" & t.ToString & "#Ì"
                        If y = 1 Then mk1 = "#" & t.ToString + "/" + o.ToString & "#" Else mk1 = "Í" & st3 & "#" & t.ToString & "/" & o.ToString & "#Ì"
                        If z = 1 Then mae = "#" & m.ToString + "/" + s.ToString & "#" Else mae = "Í" & st5 & "#" & m.ToString & "/" & s.ToString & "#Ì"
                        If z = 1 Then mk2 = "#" & s.ToString + "/" + m.ToString & "#" Else mk2 = "Í" & st5 & "#" & s.ToString & "/" & m.ToString & "#Ì"

                        monst(i) = sei & "÷" & kou & "÷" & mae
                        mkota(i) = k * y * z * x.ToString
                        stkota(i) = sei & "×" & mk1 & "×" & mk2
                        If k * y * z = 1 Then
                            stkota(i + 10) = "+Í#" & u.ToString & "× " & t.ToString & "× " & s.ToString & "/" & n.ToString & "× " & o.ToString & "× " & m.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        Else
                            stkota(i + 10) = "-Í#" & u.ToString & "× " & t.ToString & "× " & s.ToString & "/" & n.ToString & "× " & o.ToString & "× " & m.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        End If
                    ' Template: u with ^, then ÷ o ÷ m. There is no retry loop, so the answer may
                    ' remain a fraction.
                    Case 10

                        Do
                            ' u is from 2 to 9, and o and m are from 2 to 10, with all three
                            ' distinct.
                            u = rnd.Next(2, 10)
                            o = rnd.Next(2, 11)
                            m = rnd.Next(2, 11)
                        Loop Until u <> o And o <> m And m <> u

                        ' The answer is u·u over o·m. The divisor search here only tries values up
                        ' to 10.
                        x = u * u
                        c = o * m
                        u3 = 1

                        For j = 1 To 10
                            If x Mod j = 0 And c Mod j = 0 Then
                                u3 = j
                            End If
                        Next

                        x = x / u3
                        c = c / u3


                        ' The second pass finishes reductions that one bounded pass leaves.
                        ' Example: u=6, o=4, m=9 gives 36/36. The first pass divides by 9, leaving
                        ' 4/4, and the second divides by 4, leaving 1/1.
                        u3 = 1

                        For j = 1 To 10
                            If x Mod j = 0 And c Mod j = 0 Then
                                u3 = j
                            End If
                        Next


                        x = x / u3
                        c = c / u3



                        If k = 1 Then sei = u.ToString Else sei = "(-" & u.ToString & ")"
                        If y = 1 Then kou = o.ToString Else kou = "(-" & o.ToString & ")"
                        If z = 1 Then mae = m.ToString Else mae = "(-" & m.ToString & ")"

                        monst(i) = sei & "^÷" & kou & "÷" & mae

                        ' When c reduces to 1 the answer is an integer. Otherwise it is written as
                        ' a # fraction with the sign in front.
                        If c = 1 Then
                            ' k appears twice because u is squared, so the sign reduces to y·z.
                            If k * k * y * z = 1 Then
                                mkota(i) = x.ToString
                            Else
                                mkota(i) = "-" & x.ToString
                            End If
                        Else
                            If k * k * y * z = 1 Then
                                mkota(i) = "#" & x.ToString + "/" & c.ToString & "#"
                            Else
                                mkota(i) = "-#" & x.ToString + "/" & c.ToString & "#"
                            End If
                        End If

                        ' This template's first step is already the single combined fraction;
                        ' there is no reciprocal-rewrite step.
                        If k * k * y * z = 1 Then stkota(i) = "+Í#" & u.ToString & "^/" & o.ToString & "× " & m.ToString & "#Ì" Else stkota(i) = "-Í#" & u.ToString & "^/" & o.ToString & "× " & m.ToString & "#Ì"

                        ' The answer moves up to slot i+10, and slot i+20 is left empty, so this
                        ' template has two steps instead of three.
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""

                    ' Template: u with ^, then ÷ o × m. Candidates are redrawn until both the
                    ' reduced numerator and denominator are below 100.
                    Case 11

                        Do

                            Do
                                ' u is from 2 to 9. The later check needs u, o and m to be
                                ' distinct.
                                u = rnd.Next(2, 10)

                                Do
                                    ' o is from 2 to 40 but skips 11, 13, 17, 19, 23, 29, 31 and
                                    ' 37.
                                    o = rnd.Next(2, 41)
                                Loop Until o <> 11 And o <> 13 And o <> 17 And o <> 19 And o <> 23 And o <> 29 And o <> 31 And o <> 37


                                ' m is from 2 to 10. The enclosing loop redraws all three values
                                ' until they differ.
                                m = rnd.Next(2, 11)
                            Loop Until u <> o And o <> m And m <> u


                            ' The answer is u·u·m over o. As in case 10, the divisor search only
                            ' tries values up to 10, in two passes.
                            x = u * u * m
                            c = o
                            u3 = 1

                            For j = 1 To 10
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next

                            x = x / u3
                            c = c / u3


                            u3 = 1

                            For j = 1 To 10
                                If x Mod j = 0 And c Mod j = 0 Then
                                    u3 = j
                                End If
                            Next


                            x = x / u3
                            c = c / u3

                            ' The text is built inside the loop, so the strings that survive
                            ' belong to the accepted draw.
                            If k = 1 Then sei = u.ToString Else sei = "(-" & u.ToString & ")"
                            If y = 1 Then kou = o.ToString Else kou = "(-" & o.ToString & ")"
                            If z = 1 Then mae = m.ToString Else mae = "(-" & m.ToString & ")"

                            monst(i) = sei & "^÷" & kou & "×" & mae

                            ' Example: u=6, o=8, m=3 gives 108/8. The first pass divides by 4,
                            ' giving 27/2, and the second finds nothing more. Since 27 is below
                            ' 100 the draw is accepted, and the answer is 27/2 with sign y·z.
                            If c = 1 Then
                                If k * k * y * z = 1 Then
                                    mkota(i) = x.ToString
                                Else
                                    mkota(i) = "-" & x.ToString
                                End If
                            Else
                                If k * k * y * z = 1 Then
                                    mkota(i) = "#" & x.ToString + "/" & c.ToString & "#"
                                Else
                                    mkota(i) = "-#" & x.ToString + "/" & c.ToString & "#"
                                End If
                            End If

                        Loop Until x < 100 And c < 100
                        ' Single combined fraction u^×m over o with the sign y·z. As in case 10,
                        ' this is the only step before the answer.
                        If k * k * y * z = 1 Then stkota(i) = "+Í#" & u.ToString & "^× " & m.ToString & "/" & o.ToString & "#Ì" Else stkota(i) = "-Í#" & u.ToString & "^× " & m.ToString & "/" & o.ToString & "#Ì"

                        ' The answer is stored at i+10, and i+20 is cleared so no step text
                        ' carries over.
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""


                End Select
                ' Reached only for a draw that passed the sign check. After the tenth stored
                ' problem the loop ends.
                i = i + 1
                If i > 10 Then Exit Do
            End If
        Loop
        ' The heading goes at the top left. Problem rows follow below it.
        Gyou2(0, 0, monst(0), 15)

        For r = 1 To 10

            ' With RadioButton5 checked, each row also shows "=" and the answer from mkota.
            ' Otherwise only the problem is shown.
            If RadioButton5.Checked Then
                ' Rows are 55 units apart starting at 55. For example, r=1 is drawn at 55 and r=10
                ' at 550.
                Gyou2(0, 55 * (r - 1) + 55, "(" & r.ToString & ") " & monst(r) & "=" & mkota(r), 15)
            Else
                Gyou2(0, 55 * (r - 1) + 55, "(" & r.ToString & ") " & monst(r), 15)
            End If
        Next

        ' Assigns img to PictureBox1 after all rows have been drawn.
        PictureBox1.Image = img
    End Sub
End Class
