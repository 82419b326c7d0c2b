' Builds and draws two ten-problem arithmetic worksheets: Mon1 makes whole-number and one-decimal
' addition and subtraction, and Mon2 makes fraction addition and subtraction. Each generator first
' runs syoki to set Button12's visibility and clears the drawing surface g, then fills shared
' arrays: monst holds the instruction in slot 0 and problem text in slots 1–10, mkota holds each
' final answer, and stkota holds up to three worked steps per problem at indices n, n+10 and n+20.
' Fractions are wrapped in # markers inside these strings. Rows are drawn with Gyou2 at y = 55 ×
' n, the answer is appended only when RadioButton5 is checked, and img is handed to PictureBox1
' last.
Partial Public Class Form11
    ''' <summary>
    ''' Runs at the start of Mon1 and Mon2, so Button12 is visible only while RadioButton6 is
    ''' checked when a sheet is generated.
    ''' </summary>
    Sub syoki()
        Button12.Hide()
        If RadioButton6.Checked Then
            Button12.Show()
        End If
    End Sub
    ''' <summary>
    ''' Fills problems 1–5 with whole-number sums or differences and 6–10 with one-decimal-place
    ''' ones, choosing + or - with equal odds for each problem, then draws the sheet.
    ''' </summary>
    Sub Mon1() '基本計算

        syoki()
        syoki()
        miti(1) = 1

        ' Wipes a 600 × 610 area of g to white so rows from the previous sheet do not show through
        ' the new one.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        Dim su1, su2 As Integer


        monst(0) = "次の計算をしなさい。"
        '                問題番号1番

        For mondai As Integer = 1 To 5
            '整数
            If rnd.Next(0, 2) < 1 Then
                ' Next(0, 21) excludes its upper bound, so each operand is 0 to 20 inclusive.
                su1 = rnd.Next(0, 21)
                su2 = rnd.Next(0, 21)
                monst(mondai) = su1.ToString + "+" + su2.ToString
                mkota(mondai) = (su1 + su2).ToString
                stkota(mondai) = mkota(mondai)
                ' Integer problems have only one step, so the step-2 and step-3 slots are blanked;
                ' this stops text left by a previous fraction sheet from appearing with this
                ' problem.
                stkota(mondai + 10) = ""
                stkota(mondai + 20) = ""
            Else
                ' Redraws both operands until the first is at least the second, so no difference
                ' is negative; for example, a draw of 7 and 12 is rejected.
                Do
                    su1 = rnd.Next(0, 21)
                    su2 = rnd.Next(0, 21)
                Loop Until su1 >= su2
                monst(mondai) = su1.ToString + "-" + su2.ToString
                mkota(mondai) = (su1 - su2).ToString
                stkota(mondai) = mkota(mondai)
                stkota(mondai + 10) = ""
                stkota(mondai + 20) = ""

            End If

        Next


        ' Operands are drawn as integers 0–100 and shown divided by 10, giving values 0.0 to 10.0
        ' with one decimal place.
        For mondai As Integer = 6 To 10             '問題番号 6～10番
            '小数点
            If rnd.Next(0, 2) < 1 Then
                su1 = rnd.Next(0, 101)
                su2 = rnd.Next(0, 101)
                ' A whole value such as 30 / 10 prints as "3", so decimal problems can mix whole
                ' numbers with numbers like "2.7".
                monst(mondai) = (su1 / 10).ToString + "+" + (su2 / 10).ToString
                ' The integer operands are added first and divided once, so 13 and 27 give 40 / 10
                ' = "4"; the answer comes from a single division rather than from adding two
                ' Doubles.
                mkota(mondai) = ((su1 + su2) / 10).ToString
                stkota(mondai) = mkota(mondai)
                stkota(mondai + 10) = ""
                stkota(mondai + 20) = ""
            Else
                Do
                    su1 = rnd.Next(0, 101)
                    su2 = rnd.Next(0, 101)
                Loop Until su1 >= su2
                monst(mondai) = (su1 / 10).ToString + "-" + (su2 / 10).ToString
                mkota(mondai) = ((su1 - su2) / 10).ToString
                stkota(mondai) = mkota(mondai)
                stkota(mondai + 10) = ""
                stkota(mondai + 20) = ""
            End If

        Next

        ' The instruction line goes at y 0, and problem rows start one row below it.
        Gyou2(0, 0, monst(0), 15)

        ' Row n goes at y = 55 × n, so problem 1 is drawn at 55 and problem 10 at 550, inside the
        ' cleared area.
        For i As Integer = 1 To 10
            If RadioButton5.Checked Then
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i) + "=" + mkota(i), 15)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i), 15)
            End If

        Next

        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Fills problems 1–4 with fractions built on one shared denominator, 5–8 with proper fractions
    ''' on different denominators, 9 with an addition and 10 with a subtraction of possibly improper
    ''' fractions, recording worked steps for each before drawing.
    ''' </summary>
    Sub Mon2() '分数の計算

        syoki()
        miti(1) = 1

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        Dim su1, su2, su3, su4, a1, a2, b1, b2, kq, s1, s2, tenn1 As Integer


        monst(0) = "次の計算をしなさい。"
        '                問題番号1番 as単位

        For mondai As Integer = 1 To 4               '問題番号 1～4番
            '(整数単位の足し算)

            If rnd.Next(0, 2) < 1 Then

                ' su3 is the denominator shared by both unreduced fractions; the numerator loop
                ' rejects multiples of su3 so the first fraction is never a whole number.
                su3 = rnd.Next(2, 17)
                Do
                    Do
                        su1 = rnd.Next(2, 17)
                    Loop Until su1 Mod su3 <> 0
                    b1 = su1
                    b2 = su3
                    kq = 1
                    ' Trial division keeps the largest i up to 16 that divides both values; since
                    ' su3 is at most 16, this is their greatest common divisor (8 and 12 give 4).
                    For i As Integer = 1 To 16
                        If b1 Mod i = 0 And b2 Mod i = 0 Then
                            kq = i '最大公約数
                        End If
                    Next
                    ' In VB, / yields a Double, which is then stored in an Integer; kq divides
                    ' both values exactly, so no rounding occurs.
                    a1 = b1 / kq
                    a2 = b2 / kq
                Loop Until a2 <> 1


                ' The second fraction is reduced on its own, so the two displayed denominators can
                ' differ: with su3 = 12, su1 = 8 gives 2/3 and su2 = 9 gives 3/4.
                Do
                    su2 = rnd.Next(2, 17)
                Loop Until su2 Mod su3 <> 0
                b1 = su2
                b2 = su3
                kq = 1
                For i As Integer = 1 To 16
                    If b1 Mod i = 0 And b2 Mod i = 0 Then
                        kq = i '最大公約数
                    End If
                Next
                s1 = b1 / kq
                s2 = b2 / kq

                ' tenn1 is used below as the common denominator that both reduced fractions are
                ' scaled to in the worked steps.
                tenn1 = Smallbai(a2, s2)

                ' With the example above, the problem reads "#2/3#+#3/4#".
                monst(mondai) = "#" + a1.ToString + "/" + a2.ToString + "#+#" + s1.ToString + "/" + s2.ToString + "#"

                ' The answer comes from the unreduced numerators over su3 (8 + 9 over 12 = 17/12);
                ' b1 can reach 32, but any common divisor must divide su3 ≤ 16, so the loop to 16
                ' still finds it.
                b1 = su1 + su2
                b2 = su3
                kq = 1
                For i As Integer = 1 To 16
                    If b1 Mod i = 0 And b2 Mod i = 0 Then
                        kq = i '最大公約数
                    End If
                Next
                b1 = b1 / kq
                b2 = b2 / kq
                ' A reduced denominator of 1 means a whole-number answer, stored without #
                ' markers; for example, su3 = 4, su1 = 2, su2 = 6 gives 8/4 = 2.
                If b2 = 1 Then '分子が答えの時

                    mkota(mondai) = b1.ToString
                    ' Step 1 shows both numerators scaled to tenn1 over one bar; if tenn1 is 12,
                    ' the example gives "#8+9/12#".
                    stkota(mondai) = "#" + ((a1 * tenn1) / a2).ToString + "+" + ((s1 * tenn1) / s2).ToString + "/" + tenn1.ToString + "#"
                    ' Step 2 shows the combined numerator over tenn1, here "#17/12#".
                    stkota(mondai + 10) = "#" + ((a1 * tenn1 / a2) + (s1 * tenn1) / s2).ToString + "/" + tenn1.ToString + "#"
                    stkota(mondai + 20) = mkota(mondai)

                Else  '分母が答えの時

                    mkota(mondai) = "#" + b1.ToString + "/" + b2.ToString + "#"
                    stkota(mondai) = "#" + ((a1 * tenn1) / a2).ToString + "+" + ((s1 * tenn1) / s2).ToString + "/" + tenn1.ToString + "#"
                    stkota(mondai + 10) = "#" + ((a1 * tenn1 / a2) + (s1 * tenn1) / s2).ToString + "/" + tenn1.ToString + "#"
                    ' When step 2 already equals the reduced answer, the third slot is left blank
                    ' so the same fraction is not listed twice; whole-number answers always fill
                    ' the third slot.
                    If stkota(mondai + 10) = mkota(mondai) Then
                        stkota(mondai + 20) = ""
                    Else
                        stkota(mondai + 20) = mkota(mondai)
                    End If
                End If
            Else
                ' All three values are redrawn together until su1 > su2, so the difference of the
                ' shared-denominator fractions is positive.
                Do
                    Do
                        su3 = rnd.Next(2, 17)
                        Do
                            su1 = rnd.Next(2, 17)
                        Loop Until su1 Mod su3 <> 0
                        Do
                            su2 = rnd.Next(2, 17)
                        Loop Until su2 Mod su3 <> 0

                    Loop Until su1 > su2
                    b1 = su1
                    b2 = su3
                    kq = 1
                    For i As Integer = 1 To 16
                        If b1 Mod i = 0 And b2 Mod i = 0 Then
                            kq = i '最大公約数
                        End If
                    Next
                    a1 = b1 / kq
                    a2 = b2 / kq
                Loop Until a2 <> 1


                b1 = su2
                b2 = su3
                kq = 1
                For i As Integer = 1 To 16
                    If b1 Mod i = 0 And b2 Mod i = 0 Then
                        kq = i '最大公約数
                    End If
                Next
                s1 = b1 / kq
                s2 = b2 / kq

                monst(mondai) = "#" + a1.ToString + "/" + a2.ToString + "#-#" + s1.ToString + "/" + s2.ToString + "#"

                ' Because su1 > su2, b1 is at least 1, and the trial-division loop divides a
                ' positive numerator.
                b1 = su1 - su2
                b2 = su3
                kq = 1
                For i As Integer = 1 To 16
                    If b1 Mod i = 0 And b2 Mod i = 0 Then
                        kq = i '最大公約数
                    End If
                Next
                b1 = b1 / kq
                b2 = b2 / kq

                ' tenn1 depends only on the two reduced denominators, so it can be taken after the
                ' answer is reduced.
                tenn1 = Smallbai(a2, s2)

                If b2 = 1 Then '分子が答えの時

                    mkota(mondai) = b1.ToString
                    stkota(mondai) = "#" + ((a1 * tenn1) / a2).ToString + "-" + ((s1 * tenn1) / s2).ToString + "/" + tenn1.ToString + "#"
                    stkota(mondai + 10) = "#" + ((a1 * tenn1 / a2) - (s1 * tenn1) / s2).ToString + "/" + tenn1.ToString + "#"
                    stkota(mondai + 20) = mkota(mondai)

                Else  '分母が答えの時


                    mkota(mondai) = "#" + b1.ToString + "/" + b2.ToString + "#"
                    stkota(mondai) = "#" + ((a1 * tenn1) / a2).ToString + "-" + ((s1 * tenn1) / s2).ToString + "/" + tenn1.ToString + "#"
                    stkota(mondai + 10) = "#" + ((a1 * tenn1 / a2) - (s1 * tenn1) / s2).ToString + "/" + tenn1.ToString + "#"
                    If stkota(mondai + 10) = mkota(mondai) Then
                        stkota(mondai + 20) = ""
                    Else
                        stkota(mondai + 20) = mkota(mondai)

                    End If
                End If

            End If

        Next


        ' Problems 5–8 use denominators 2–10 and proper fractions, and they need a common
        ' denominator.
        For mondai As Integer = 5 To 8               '問題番号 5～8番
            '(整数単位の足し算)

            If rnd.Next(0, 2) < 1 Then


                ' The outer loop retries until the two reduced denominators differ, so a pair like
                ' 1/2 and 2/4 (both reducing to halves) is rejected.
                Do
                    Do
                        Do
                            ' A numerator smaller than the denominator and not a multiple of it
                            ' makes a proper fraction, so its reduced denominator is never 1.
                            su3 = rnd.Next(2, 11)

                            su1 = rnd.Next(2, 11)
                        Loop Until su1 Mod su3 <> 0 And su1 < su3
                        b1 = su1
                        b2 = su3
                        kq = 1
                        For i As Integer = 1 To 10
                            If b1 Mod i = 0 And b2 Mod i = 0 Then
                                kq = i '最大公約数
                            End If
                        Next
                        su1 = b1 / kq
                        su3 = b2 / kq
                    Loop Until su3 <> 1


                    ' The second fraction uses the same proper-fraction rule; since its numerator
                    ' is at least 2, su4 is at least 3 before reduction.
                    Do
                        su4 = rnd.Next(2, 11)
                        su2 = rnd.Next(2, 11)
                    Loop Until su2 Mod su4 <> 0 And su2 < su4
                    b1 = su2
                    b2 = su4
                    kq = 1
                    For i As Integer = 1 To 10
                        If b1 Mod i = 0 And b2 Mod i = 0 Then
                            kq = i '最大公約数
                        End If
                    Next
                    su2 = b1 / kq
                    su4 = b2 / kq
                Loop Until su3 <> su4


                ' Cross-multiplication gives the sum over the product of the denominators; 1/4 +
                ' 1/6 becomes 4 + 6 = 10 over 24.
                b1 = su1 * su4 + su2 * su3
                b2 = su3 * su4
                kq = 1
                For i As Integer = 1 To 20
                    If b1 Mod i = 0 And b2 Mod i = 0 Then
                        kq = i '最大公約数
                    End If
                Next
                b1 = b1 / kq
                b2 = b2 / kq
                '約分
                kq = 1
                ' The first pass only tests divisors up to 20, while b2 can reach 90; this second
                ' pass divides out a further common factor if the first did not reach the full
                ' greatest common divisor.
                For i As Integer = 1 To 20
                    If b1 Mod i = 0 And b2 Mod i = 0 Then
                        kq = i '最大公約数
                    End If
                Next
                b1 = b1 / kq
                b2 = b2 / kq
                '実際の問題文表示
                monst(mondai) = "#" + su1.ToString + "/" + su3.ToString + "#+#" + su2.ToString + "/" + su4.ToString + "#"


                ' This tenn1 is compared with the denominator product to choose how the worked
                ' steps are written.
                tenn1 = Smallbai(su3, su4)

                ' When tenn1 equals su3 × su4, the steps use the cross products directly; for 1/2
                ' + 1/3 they are "#3+2/6#" then "#5/6#", and since that equals the answer, the
                ' third slot is blank.
                If tenn1 = su3 * su4 Then
                    If b2 = 1 Then '分子が答えの時


                        mkota(mondai) = (b1).ToString
                        stkota(mondai) = "#" + (su1 * su4).ToString + "+" + (su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                        stkota(mondai + 10) = "#" + (su1 * su4 + su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                        stkota(mondai + 20) = mkota(mondai)

                    Else  '分母が答えの時

                        mkota(mondai) = "#" + b1.ToString + "/" + b2.ToString + "#"
                        stkota(mondai) = "#" + (su1 * su4).ToString + "+" + (su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                        stkota(mondai + 10) = "#" + (su1 * su4 + su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                        If stkota(mondai + 10) = mkota(mondai) Then
                            stkota(mondai + 20) = ""
                        Else
                            stkota(mondai + 20) = mkota(mondai)
                        End If
                    End If
                Else
                    If b2 = 1 Then '分子が答えの時


                        mkota(mondai) = b1.ToString
                        ' Otherwise each numerator is scaled by tenn1 divided by its denominator;
                        ' for 1/4 + 1/6 with tenn1 = 12, the steps are "#3+2/12#" and "#5/12#",
                        ' which matches 10/24 reduced to 5/12.
                        stkota(mondai) = "#" + ((su1 * tenn1) / su3).ToString + "+" + ((su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                        stkota(mondai + 10) = "#" + ((su1 * tenn1 / su3) + (su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                        stkota(mondai + 20) = mkota(mondai)

                    Else  '分母が答えの時

                        mkota(mondai) = "#" + b1.ToString + "/" + b2.ToString + "#"
                        stkota(mondai) = "#" + ((su1 * tenn1) / su3).ToString + "+" + ((su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                        stkota(mondai + 10) = "#" + ((su1 * tenn1 / su3) + (su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                        If stkota(mondai + 10) = mkota(mondai) Then
                            stkota(mondai + 20) = ""
                        Else
                            stkota(mondai + 20) = mkota(mondai)
                        End If
                    End If

                End If

            Else
                ' From the inside out, the loops build a reduced proper first fraction and a
                ' reduced proper second one, retry until the first is larger (compared as
                ' Doubles), and then retry until the denominators differ.
                Do
                    Do
                        Do
                            Do
                                '普通の1番
                                su3 = rnd.Next(2, 11)
                                su1 = rnd.Next(2, 11)
                            Loop Until su1 Mod su3 <> 0 And su1 < su3
                            b1 = su1
                            b2 = su3
                            kq = 1
                            For i As Integer = 1 To 16
                                If b1 Mod i = 0 And b2 Mod i = 0 Then
                                    kq = i '最大公約数
                                End If
                            Next
                            su1 = b1 / kq
                            su3 = b2 / kq
                        Loop Until su3 <> 1


                        Do
                            su4 = rnd.Next(2, 11)
                            su2 = rnd.Next(2, 11)
                        Loop Until su2 Mod su4 <> 0 And su2 < su4
                        b1 = su2
                        b2 = su4
                        kq = 1
                        For i As Integer = 1 To 16
                            If b1 Mod i = 0 And b2 Mod i = 0 Then
                                kq = i '最大公約数
                            End If
                        Next
                        su2 = b1 / kq
                        su4 = b2 / kq
                    Loop Until (su1 / su3) > (su2 / su4)
                Loop Until su3 <> su4

                ' The problem string is fixed before tenn1 and the answer are computed; the
                ' remaining steps read only su1–su4.
                monst(mondai) = "#" + su1.ToString + "/" + su3.ToString + "#-#" + su2.ToString + "/" + su4.ToString + "#"
                tenn1 = Smallbai(su3, su4)
                ' The ordering loop makes this cross difference positive; 3/4 - 1/6 gives 18 - 4 =
                ' 14 over 24, which reduces to 7/12.
                b1 = su1 * su4 - su2 * su3
                b2 = su3 * su4
                kq = 1
                For i As Integer = 1 To 20
                    If b1 Mod i = 0 And b2 Mod i = 0 Then
                        kq = i '最大公約数
                    End If
                Next
                b1 = b1 / kq
                b2 = b2 / kq
                '約分
                kq = 1
                ' A second reduction pass, as in the addition branch, in case the loop capped at
                ' 20 left a common factor.
                For i As Integer = 1 To 20
                    If b1 Mod i = 0 And b2 Mod i = 0 Then
                        kq = i '最大公約数
                    End If
                Next
                b1 = b1 / kq
                b2 = b2 / kq

                If tenn1 = su3 * su4 Then

                    If b2 = 1 Then '分子が答えの時


                        mkota(mondai) = b1.ToString
                        stkota(mondai) = "#" + (su1 * su4).ToString + "-" + (su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                        stkota(mondai + 10) = "#" + (su1 * su4 - su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                        stkota(mondai + 20) = mkota(mondai)

                    Else  '分母が答えの時

                        mkota(mondai) = "#" + b1.ToString + "/" + b2.ToString + "#"
                        stkota(mondai) = "#" + (su1 * su4).ToString + "-" + (su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                        stkota(mondai + 10) = "#" + (su1 * su4 - su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                        If stkota(mondai + 10) = mkota(mondai) Then
                            stkota(mondai + 20) = ""
                        Else
                            stkota(mondai + 20) = mkota(mondai)
                        End If
                    End If
                Else
                    If b2 = 1 Then '分子が答えの時


                        mkota(mondai) = b1.ToString
                        stkota(mondai) = "#" + ((su1 * tenn1) / su3).ToString + "-" + ((su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                        stkota(mondai + 10) = "#" + ((su1 * tenn1 / su3) - (su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                        stkota(mondai + 20) = mkota(mondai)

                    Else  '分母が答えの時

                        mkota(mondai) = "#" + b1.ToString + "/" + b2.ToString + "#"
                        stkota(mondai) = "#" + ((su1 * tenn1) / su3).ToString + "-" + ((su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                        stkota(mondai + 10) = "#" + ((su1 * tenn1 / su3) - (su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                        If stkota(mondai + 10) = mkota(mondai) Then
                            stkota(mondai + 20) = ""

                        Else
                            stkota(mondai + 20) = mkota(mondai)
                        End If
                    End If

                End If
            End If

        Next

        '問題 9番 分数 足し算 
        Do
            ' Problem 9 allows improper fractions; requiring that neither value divides the other
            ' makes both the reduced numerator and denominator at least 2 (4/6 becomes 2/3, 9/6
            ' becomes 3/2).
            Do
                su3 = rnd.Next(2, 11)
                su1 = rnd.Next(2, 11)
            Loop Until su1 Mod su3 <> 0 And su3 Mod su1 <> 0
            b1 = su1
            b2 = su3
            kq = 1
            For i As Integer = 1 To 16
                If b1 Mod i = 0 And b2 Mod i = 0 Then
                    kq = i '最大公約数
                End If
            Next
            ' Only the reduced denominators are compared in the retry condition, so equal
            ' unreduced denominators are also rejected once they reduce to the same value.
            su1 = b1 / kq
            su3 = b2 / kq
            Do
                su4 = rnd.Next(2, 11)
                su2 = rnd.Next(2, 11)
            Loop Until su2 Mod su4 <> 0 And su4 Mod su2 <> 0
            b1 = su2
            b2 = su4
            kq = 1
            For i As Integer = 1 To 16
                If b1 Mod i = 0 And b2 Mod i = 0 Then
                    kq = i '最大公約数
                End If
            Next
            su2 = b1 / kq
            su4 = b2 / kq
        Loop Until su4 <> su3
        ' Problem 9 writes into fixed slots 9, 19 and 29 instead of using a loop index.
        monst(9) = "#" + su1.ToString + "/" + su3.ToString + "#+#" + su2.ToString + "/" + su4.ToString + "#"

        tenn1 = Smallbai(su3, su4)
        ' The sum follows the same cross-multiplication and two-pass reduction as problems 5–8,
        ' and can exceed 1 here.
        b1 = su1 * su4 + su2 * su3
        b2 = su3 * su4
        kq = 1
        For i As Integer = 1 To 20
            If b1 Mod i = 0 And b2 Mod i = 0 Then
                kq = i '最大公約数
            End If
        Next
        b1 = b1 / kq
        b2 = b2 / kq
        kq = 1
        For i As Integer = 1 To 20
            If b1 Mod i = 0 And b2 Mod i = 0 Then
                kq = i '最大公約数
            End If
        Next
        b1 = b1 / kq
        b2 = b2 / kq

        ' The step layout is chosen on the same tenn1 test as problems 5–8, writing into slots 9,
        ' 19 and 29.
        If tenn1 = su3 * su4 Then
            If b2 = 1 Then '分子が答えの時


                mkota(9) = b1.ToString
                stkota(9) = "#" + (su1 * su4).ToString + "+" + (su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                stkota(19) = "#" + (su1 * su4 + su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                stkota(29) = mkota(9)
            Else  '分母が答えの時
                mkota(9) = "#" + b1.ToString + "/" + b2.ToString + "#"
                stkota(9) = "#" + (su1 * su4).ToString + "+" + (su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                stkota(19) = "#" + (su1 * su4 + su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                If stkota(19) = mkota(9) Then
                    stkota(29) = ""
                Else
                    stkota(29) = mkota(9)
                End If
            End If

        Else

            If b2 = 1 Then '分子が答えの時

                mkota(9) = b1.ToString
                stkota(9) = "#" + ((su1 * tenn1) / su3).ToString + "+" + ((su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                stkota(19) = "#" + ((su1 * tenn1 / su3) + (su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                stkota(29) = mkota(9)
            Else  '分母が答えの時

                mkota(9) = "#" + b1.ToString + "/" + b2.ToString + "#"
                stkota(9) = "#" + ((su1 * tenn1) / su3).ToString + "+" + ((su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                stkota(19) = "#" + ((su1 * tenn1 / su3) + (su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"

                If stkota(19) = mkota(9) Then
                    stkota(29) = ""
                Else
                    stkota(29) = mkota(9)

                End If
            End If
        End If
        '9 - 終わり

        '1-0　分数 9番やってから続ける　1-0

        Do
            ' Problem 10 only requires each numerator not to be a multiple of its denominator, so
            ' improper fractions such as 7/3 - 1/2 (14 - 3 = 11 over 6) can occur; the loops retry
            ' until the first fraction is larger and the denominators differ.
            Do
                Do
                    su3 = rnd.Next(2, 11)
                    su1 = rnd.Next(2, 11)
                Loop Until su1 Mod su3 <> 0
                b1 = su1
                b2 = su3
                kq = 1
                For i As Integer = 1 To 16
                    If b1 Mod i = 0 And b2 Mod i = 0 Then
                        kq = i '最大公約数
                    End If
                Next
                su1 = b1 / kq
                su3 = b2 / kq
                Do
                    su4 = rnd.Next(2, 11)
                    su2 = rnd.Next(2, 11)
                Loop Until su2 Mod su4 <> 0
                b1 = su2
                b2 = su4
                kq = 1
                For i As Integer = 1 To 16
                    If b1 Mod i = 0 And b2 Mod i = 0 Then
                        kq = i '最大公約数
                    End If
                Next
                su2 = b1 / kq
                su4 = b2 / kq
            Loop Until (su1 / su3) > (su2 / su4)
        Loop Until su3 <> su4
        ' The result is stored in slots 10, 20 and 30, which are the last step slots the drawing
        ' code relies on.
        monst(10) = "#" + su1.ToString + "/" + su3.ToString + "#-#" + su2.ToString + "/" + su4.ToString + "#"
        ' The difference is positive because of the ordering loop above, so reduction and the
        ' whole-number test work on a positive numerator.
        b1 = su1 * su4 - su2 * su3
        b2 = su3 * su4
        kq = 1
        For i As Integer = 1 To 20
            If b1 Mod i = 0 And b2 Mod i = 0 Then
                kq = i '最大公約数
            End If
        Next
        b1 = b1 / kq
        b2 = b2 / kq
        '約分
        kq = 1
        For i As Integer = 1 To 20
            If b1 Mod i = 0 And b2 Mod i = 0 Then
                kq = i '最大公約数
            End If
        Next
        b1 = b1 / kq
        b2 = b2 / kq
        '最小公倍数
        tenn1 = Smallbai(su3, su4)
        ' The same product-or-tenn1 choice as the other different-denominator problems decides how
        ' the two written steps look.
        If tenn1 = su3 * su4 Then

            If b2 = 1 Then '分子が答えの時


                mkota(10) = b1.ToString
                stkota(10) = "#" + (su1 * su4).ToString + "-" + (su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                stkota(20) = "#" + (su1 * su4 - su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                stkota(30) = mkota(10)

            Else  '分母が答えの時

                mkota(10) = "#" + b1.ToString + "/" + b2.ToString + "#"
                stkota(10) = "#" + (su1 * su4).ToString + "-" + (su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                stkota(20) = "#" + (su1 * su4 - su2 * su3).ToString + "/" + (su3 * su4).ToString + "#"
                If stkota(20) = mkota(10) Then
                    stkota(30) = ""
                Else
                    stkota(30) = mkota(10)
                End If
            End If
        Else
            If b2 = 1 Then '分子が答えの時

                mkota(10) = b1.ToString
                stkota(10) = "#" + ((su1 * tenn1) / su3).ToString + "-" + ((su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                stkota(20) = "#" + ((su1 * tenn1 / su3) - (su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                stkota(30) = mkota(10)
            Else  '分母が答えの時


                mkota(10) = "#" + b1.ToString + "/" + b2.ToString + "#"
                stkota(10) = "#" + ((su1 * tenn1) / su3).ToString + "-" + ((su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                stkota(20) = "#" + ((su1 * tenn1 / su3) - (su2 * tenn1) / su4).ToString + "/" + tenn1.ToString + "#"
                If stkota(20) = mkota(10) Then
                    stkota(30) = ""
                Else
                    stkota(30) = mkota(10)
                End If
            End If

        End If

        'ここまでやらないと　1-0

        Gyou2(0, 0, monst(0), 15)

        ' Drawing matches Mon1: ten rows at y = 55 × n, with the answer appended only when
        ' RadioButton5 is checked; fraction strings keep their # markers when passed to Gyou2.
        For i As Integer = 1 To 10
            If RadioButton5.Checked Then
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i) + "=" + mkota(i), 15)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i), 15)
            End If

        Next

        PictureBox1.Image = img
    End Sub

End Class
