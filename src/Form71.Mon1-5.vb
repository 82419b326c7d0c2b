' Builds five kinds of worksheet, each with ten random linear equations in one unknown, plus each
' equation's answer and worked steps. Every Mon routine first calls syoki, sets miti(1) and
' miti(2) and fills a white rectangle. Then, for j = 1 to 10, it picks a letter and draws
' coefficients in retry loops that keep the unknown's collected coefficient nonzero. It writes the
' problem to monst(j), the answer to mkota(j), and three step lines to stkota(j), stkota(j + 10)
' and stkota(j + 20). It ends by passing the rows to Gyou2 and assigning img to PictureBox1.Image.
Partial Public Class Form71
    ''' <summary>
    ''' Button12 is hidden on every call and shown again only while RadioButton6 is checked, so each
    ''' worksheet routine resets it to match the current option.
    ''' </summary>
    Sub syoki()
        Button12.Hide()
        If RadioButton6.Checked = True Then
            Button12.Show()
        End If
    End Sub
    ''' <summary>
    ''' Problems take the form s1·v + k5 = k3(s2·v + k4). The answer v = k6 is chosen first and k5
    ''' is derived from it, so the answer is always an integer from -10 to 9.
    ''' </summary>
    Sub Mon1()
        syoki()
        miti(1) = 3
        miti(2) = 2

        ' Fills a 600 by 610 rectangle with white before any of the ten rows are passed to Gyou2.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"
        Dim s1a, s2a, k3, k4, k5, k6 As Integer
        Dim s1, s2, k1, k2 As String
        Dim kotae(10) As String

        s1 = ""
        s2 = 22
        k1 = ""
        k2 = ""
        kotae(0) = ""
        kotae(1) = ""
        kotae(2) = ""
        kotae(3) = ""
        kotae(4) = ""
        kotae(5) = ""

        ' j starts at 1 because monst(0) holds the instruction line; problem j's step lines go to
        ' j, j + 10 and j + 20, so stkota is used up to index 30.
        For j = 1 To 10
            Dim x As Integer
            ' Next(0, 11) yields 0 to 10, so the unknown is x with chance 8 in 11 and a, b or y
            ' each with chance 1 in 11.
            x = rnd.Next(0, 11)
            If x >= 0 And x <= 7 Then
                kotae(0) = "x"
            ElseIf x = 8 Then
                kotae(0) = "a"
            ElseIf x = 9 Then
                kotae(0) = "b"

            ElseIf x = 10 Then
                kotae(0) = "y"
            End If

            ' Problems are redrawn until the left constant is nonzero and stays within two digits,
            ' 0 < |k5| < 100.
            Do
                ' Retries until s1a differs from s2a·k3, which is the coefficient left after
                ' collecting the unknown; equal values would leave 0·v and no unique answer.
                Do
                    ' Each coefficient is drawn from 1 to 9 and negated with chance one half, so
                    ' none is ever zero.
                    s1a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        s1a *= -1
                    End If
                    s2a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        s2a *= -1
                    End If
                    k3 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        k3 *= -1
                    End If
                    ' A multiplier of 1 becomes -1, so k3 is never 1 and the bracket always shows
                    ' a number or a minus sign; -1 therefore comes up twice as often as the other
                    ' values.
                    If k3 = 1 Then
                        k3 = -1
                    End If
                Loop Until s1a <> s2a * k3
                ' A coefficient of 1 is written as an empty string and -1 as a bare minus, so 2, 1
                ' and -1 show as 2x, x and -x.
                Select Case s1a
                    Case Is < -1
                        s1 = s1a.ToString
                    Case -1
                        s1 = "-"
                    Case 1
                        s1 = ""
                    Case Is > 1
                        s1 = s1a.ToString
                End Select
                Select Case s2a
                    Case Is < -1
                        s2 = s2a.ToString
                    Case -1
                        s2 = "-"
                    Case 1
                        s2 = ""
                    Case Is > 1
                        s2 = s2a.ToString
                End Select
                k2 = k3.ToString
                If k2 = "-1" Then
                    k2 = "-"
                End If
                ' k4, the constant inside the bracket, is drawn from -10 to 9 and redrawn while
                ' zero.
                Do
                    k4 = rnd.Next(0, 20) - 10
                Loop Until k4 <> 0
                ' A positive k4 follows the unknown, so it needs an explicit plus; a negative
                ' value's ToString already carries its minus.
                If k4 <= 0 Then
                    k1 = k4.ToString
                Else
                    k1 = "+" & k4.ToString
                End If

                ' k6 is the answer itself, drawn from -10 to 9, and may be 0.
                k6 = rnd.Next(0, 20) - 10
                kotae(2) = k6.ToString

                ' k5 is whatever makes v = k6 satisfy the equation. Example: s1a = 2, s2a = 3, k3
                ' = -2, k4 = 4, k6 = 1 gives k5 = -2·7 - 2 = -16, i.e. 2x-16=-2(3x+4), and both
                ' sides equal -14 at x = 1.
                k5 = (k3 * (s2a * k6 + k4) - k6 * s1a)

            Loop Until Math.Abs(k5) < 100 And k5 <> 0

            ' kotae(1) is k5 as written in the problem and kotae(3) is its negation for when it
            ' moves right; with k5 = -16 these are -16 and +16.
            If k5 <= 0 Then
                kotae(1) = k5.ToString
                kotae(3) = "+" & Math.Abs(k5).ToString
            Else
                kotae(1) = "+" & k5.ToString
                kotae(3) = "-" & Math.Abs(k5).ToString
            End If




            monst(j) = s1 & kotae(0) & kotae(1) & "=" & k2 & "(" & s2 & kotae(0) & k1 & ")"
            mkota(j) = kotae(0) & "=" & kotae(2)

            ' The expanded bracket term k3·s2a moves to the left, so its sign is flipped in the
            ' text: -6 becomes +6, and a product of 1 becomes a bare minus.
            Select Case k3 * s2a
                Case Is < -1
                    s2 = "+" & Math.Abs(k3 * s2a).ToString
                Case -1
                    s2 = "+"
                Case 1
                    s2 = "-"
                Case Is > 0
                    s2 = "-" & Math.Abs(k3 * s2a).ToString
            End Select

            ' The right side keeps k3·k4 and then the moved constant, giving 2x+6x=-8+16 in the
            ' example.
            k1 = (k3 * k4).ToString
            stkota(j) = s1 & kotae(0) & s2 & kotae(0) & "=" & k1 & kotae(3)


            Select Case s1a - k3 * s2a
                Case Is < -1
                    s1 = (s1a - k3 * s2a).ToString
                Case -1
                    s1 = "-"
                Case 1
                    s1 = ""
                Case Is > 1
                    s1 = (s1a - k3 * s2a).ToString
            End Select
            stkota(j + 10) = s1 & kotae(0) & "=" & (k3 * k4 - k5).ToString
            stkota(j + 20) = mkota(j)

        Next

        ' The instruction is passed at the origin with size 15; problem i is passed at y = 55·i
        ' with size 25, so the ten rows span y = 55 to 550.
        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            ' When RadioButton5 is checked, the answer is also passed at x = 470 on the same row.
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next


        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Problems take the form s1·v + k4 = k3(s2·v + k6). The answer is computed afterwards as (k4 -
    ''' k3·k6) / (k3·s2a - s1a), reduced to lowest terms, so it may be a fraction.
    ''' </summary>
    Sub Mon2()
        syoki()
        miti(1) = 3
        miti(2) = 2

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"
        Dim s1a, s2a, k3, k4, k5, k6, k9, wari As Integer
        Dim s1, s2, k1, k2, kefuda As String
        Dim kotae(10) As String

        s1 = ""
        s2 = 22
        k1 = ""
        k2 = ""
        kefuda = ""
        kotae(0) = ""
        kotae(1) = ""
        kotae(2) = ""
        kotae(3) = ""
        kotae(4) = ""
        kotae(5) = ""

        For j = 1 To 10
            Dim x As Integer
            x = rnd.Next(0, 11)
            If x >= 0 And x <= 7 Then
                kotae(0) = "x"
            ElseIf x = 8 Then
                kotae(0) = "a"
            ElseIf x = 9 Then
                kotae(0) = "b"

            ElseIf x = 10 Then
                kotae(0) = "y"
            End If
            ' Same retry as in Mon1: s1a must differ from s2a·k3 so that the denominator k9 below
            ' is nonzero.
            Do
                s1a = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    s1a *= -1
                End If
                s2a = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    s2a *= -1
                End If
                k3 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    k3 *= -1
                End If
                If k3 = 1 Then
                    k3 = -1
                End If
            Loop Until s1a <> s2a * k3
            Do
                k4 = rnd.Next(0, 20) - 10
            Loop Until k4 <> 0
            ' Here k6 is the bracket constant, not the answer; it is drawn from ±1 to ±9.
            k6 = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then
                k6 *= -1
            End If


            ' Moving terms gives (s1a - k3·s2a)·v = k3·k6 - k4; negating both sides gives this
            ' numerator over the denominator k3·s2a - s1a.
            k5 = k4 - k6 * k3

            k9 = s2a * k3 - s1a 'k9を分母とする

            ' The sign moves into the numerator so the printed denominator is always positive.
            If k9 < 0 Then
                k5 *= -1
                k9 *= -1
            End If

            'k5とk9を約分する
            wari = 1
            ' Keeps the largest n up to 150 that divides both values. Since |k9| is at most 81 + 9
            ' = 90, a zero numerator makes wari equal k9, so an answer of 0 comes out through the
            ' k9 = 1 branch. Example: s1a = 1, s2a = 2, k3 = 2, k4 = 1, k6 = 1 gives k5 = -1, k9 =
            ' 3 and wari = 1.
            For n = 1 To 150
                If k5 Mod n = 0 And k9 Mod n = 0 Then
                    wari = n
                End If
            Next

            ' The / result is converted back to Integer; it is exact because wari divides both
            ' values.
            k5 /= wari
            k9 /= wari


            If k9 = 1 Then
                mkota(j) = kotae(0) & "=" & k5.ToString

            Else

                If k5 < 0 Then
                    kefuda = "-"
                Else
                    kefuda = ""



                End If
                If k5 = 0 Then
                    mkota(j) = kotae(0) & "=0"
                Else
                    ' A fraction is written as the sign followed by the absolute numerator and the
                    ' denominator between # marks. The example gives x=-#1/3#, and x = -1/3 makes
                    ' both sides of x+1=2(2x+1) equal 2/3.
                    mkota(j) = kotae(0) & "=" & kefuda & "#" & Math.Abs(k5).ToString & "/" & k9.ToString & "#"
                End If
            End If



            Select Case s1a
                Case Is < -1
                    s1 = s1a.ToString
                Case -1
                    s1 = "-"
                Case 1
                    s1 = ""
                Case Is > 1
                    s1 = s1a.ToString
            End Select
            Select Case s2a
                Case Is < -1
                    s2 = s2a.ToString
                Case -1
                    s2 = "-"
                Case 1
                    s2 = ""
                Case Is > 1
                    s2 = s2a.ToString
            End Select
            k2 = k3.ToString
            If k2 = "-1" Then
                k2 = "-"
            End If
            If k6 <= 0 Then
                k1 = k6.ToString
            Else
                k1 = "+" & k6.ToString

            End If
            ' Here the left constant is k4: kotae(1) is its form in the problem and kotae(3) its
            ' negation for the right side.
            If k4 <= 0 Then
                kotae(1) = k4.ToString
                kotae(3) = "+" & Math.Abs(k4).ToString

            Else
                kotae(1) = "+" & k4.ToString
                kotae(3) = "-" & Math.Abs(k4).ToString


            End If

            monst(j) = s1 & kotae(0) & kotae(1) & "=" & k2 & "(" & s2 & kotae(0) & k1 & ")"

            Select Case k3 * s2a
                Case Is < -1
                    s2 = "+" & Math.Abs(k3 * s2a).ToString
                Case -1
                    s2 = "+"
                Case 1
                    s2 = "-"
                Case Is > 0
                    s2 = "-" & Math.Abs(k3 * s2a).ToString
            End Select
            ' k3·k6 stays on the right and is followed by the moved constant; the example step
            ' reads x-4x=2-1.
            kotae(2) = (k3 * k6).ToString
            stkota(j) = s1 & kotae(0) & s2 & kotae(0) & "=" & kotae(2) & kotae(3)

            Select Case s1a - k3 * s2a
                Case Is < -1
                    s1 = (s1a - k3 * s2a).ToString
                Case -1
                    s1 = "-"
                Case 1
                    s1 = ""
                Case Is > 1
                    s1 = (s1a - k3 * s2a).ToString
            End Select
            ' The second step keeps the unreduced (s1a - k3·s2a)·v = k3·k6 - k4, e.g. -3x=1, while
            ' the answer line holds the reduced form with a positive denominator.
            stkota(j + 10) = s1 & kotae(0) & "=" & (k3 * k6 - k4).ToString

            stkota(j + 20) = mkota(j)

        Next

        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next
        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Problems take the form k4(v + s1a) = k3(v + s2a). The answer (k3·s2a - k4·s1a) / (k4 - k3)
    ''' is reduced and kept only when the reduced denominator is 1, 2, 4 or 5.
    ''' </summary>
    Sub Mon3()
        syoki()
        miti(1) = 3
        miti(2) = 2

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"
        Dim s1a, s2a, k3, k4, k5, k9, wari As Integer
        Dim s1, s2, k1, k2, kefuda As String
        Dim kotae(10) As String

        s1 = ""
        s2 = 22
        k1 = ""
        k2 = ""
        kefuda = ""
        kotae(0) = ""
        kotae(1) = ""
        kotae(2) = ""
        kotae(3) = ""
        kotae(4) = ""
        kotae(5) = ""

        For j = 1 To 10
            Dim x As Integer
            x = rnd.Next(0, 11)
            If x >= 0 And x <= 7 Then
                kotae(0) = "x"
            ElseIf x = 8 Then
                kotae(0) = "a"
            ElseIf x = 9 Then
                kotae(0) = "b"
            ElseIf x = 10 Then
                kotae(0) = "y"
            End If
            ' Every draw, including the bracket constants, is repeated until the reduced
            ' denominator meets the loop condition.
            Do
                ' Both multipliers avoid 1 as in Mon1, and k4 must differ from k3; otherwise v
                ' would cancel and k9 would be zero.
                Do
                    k3 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        k3 *= -1
                    End If
                    If k3 = 1 Then
                        k3 = -1
                    End If
                    k4 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        k4 *= -1
                    End If
                    If k4 = 1 Then
                        k4 = -1
                    End If

                Loop Until k4 <> k3
                s1a = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    s1a *= -1
                End If
                s2a = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    s2a *= -1
                End If

                k2 = k3.ToString
                If k2 = "-1" Then
                    k2 = "-"
                End If
                k1 = k4.ToString
                If k1 = "-1" Then
                    k1 = "-"


                End If

                ' The bracket constants follow the unknown, so positive ones get an explicit plus.
                If s1a < 0 Then
                    s1 = s1a.ToString
                Else
                    s1 = "+" & s1a.ToString
                End If
                If s2a < 0 Then
                    s2 = s2a.ToString
                Else
                    s2 = "+" & s2a.ToString
                End If

                ' With k4 = 3, s1a = 1, k3 = 2 and s2a = 4, this reads 3(x+1)=2(x+4).
                monst(j) = k1 & "(" & kotae(0) & s1 & ")=" & k2 & "(" & kotae(0) & s2 & ")"

                ' Expanding gives (k4 - k3)·v = k3·s2a - k4·s1a; the example yields 5 over 1, so
                ' x=5, and both sides equal 18.
                k5 = s2a * k3 - k4 * s1a 'k9を分母とする
                k9 = k4 - k3
                If k9 < 0 Then
                    k5 *= -1
                    k9 *= -1
                End If

                'k5とk9を約分する
                wari = 1
                ' Same reduction as in Mon2; |k9| is at most 18 here, so a zero numerator reduces
                ' the denominator to 1.
                For n = 1 To 150
                    If k5 Mod n = 0 And k9 Mod n = 0 Then
                        wari = n
                    End If
                Next

                k5 /= wari
                k9 /= wari
            Loop Until k9 = 1 Or k9 = 2 Or k9 = 4 Or k9 = 5

            If k9 = 1 Then
                mkota(j) = kotae(0) & "=" & k5.ToString

            Else

                If k5 < 0 Then
                    kefuda = "-"
                Else
                    kefuda = ""


                End If
                If k5 = 0 Then
                    mkota(j) = kotae(0) & "=0"
                Else
                    mkota(j) = kotae(0) & "=" & kefuda & "#" & Math.Abs(k5).ToString & "/" & k9.ToString & "#"
                End If
            End If
            '方程式の途中
            Select Case k4
                Case Is < -1
                    k1 = k4.ToString
                Case -1
                    k1 = "-"
                Case 1
                    k1 = ""
                Case Is > 0
                    k1 = k4.ToString
            End Select
            ' The left constant k4·s1a moves right with its sign flipped, so 3 becomes -3; the
            ' product is never zero.
            If k4 * s1a < 0 Then
                s1 = "+" & Math.Abs(k4 * s1a).ToString
            Else
                s1 = "-" & Math.Abs(k4 * s1a).ToString
            End If
            ' The right multiplier k3 moves left with its sign flipped, producing 3x-2x=8-3 in the
            ' example.
            Select Case k3
                Case Is < -1
                    k2 = "+" & Math.Abs(k3).ToString


                Case -1
                    k2 = "+"
                Case 1
                    k2 = "-"
                Case Is > 0
                    k2 = "-" & Math.Abs(k3).ToString
            End Select

            s2 = (k3 * s2a).ToString
            stkota(j) = k1 & kotae(0) & k2 & kotae(0) & "=" & s2 & s1


            ' k4 - k3 is nonzero by the inner retry; a value of 1 leaves no coefficient, so the
            ' example's second step is x=5.
            Select Case k4 - k3
                Case Is < -1
                    s1 = (k4 - k3).ToString
                Case -1
                    s1 = "-"
                Case 1
                    s1 = ""
                Case Is > 1
                    s1 = (k4 - k3).ToString
            End Select
            s2 = (k3 * s2a - k4 * s1a).ToString
            stkota(j + 10) = s1 & kotae(0) & "=" & s2

            ' When the second step already equals the answer string, as x=5 does in the example,
            ' the third step line is left empty.
            If stkota(j + 10) = mkota(j) Then
                stkota(j + 20) = ""
            Else
                stkota(j + 20) = mkota(j)

            End If

        Next

        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next

        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Problems take the form k4(s3 + s1·v) = k3(s2·v + s4). Draws repeat until the reduced answer
    ''' (k3·s4 - k4·s3) / (k4·s1a - k3·s2a) is a whole number.
    ''' </summary>
    Sub mon4()
        syoki()
        miti(1) = 3
        miti(2) = 2

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"
        Dim s1a, s2a, k3, k4, k9, k10, wari, s3, s4 As Integer
        Dim s1, s2, k1, k2, kefuda As String
        Dim kotae(10) As String

        s1 = ""
        s2 = 22
        k1 = ""
        k2 = ""
        kefuda = ""
        kotae(0) = ""
        kotae(1) = ""
        kotae(2) = ""
        kotae(3) = ""
        kotae(4) = ""
        kotae(5) = ""

        For j = 1 To 10
            Dim x As Integer
            x = rnd.Next(0, 11)
            If x >= 0 And x <= 7 Then
                kotae(0) = "x"
            ElseIf x = 8 Then
                kotae(0) = "a"
            ElseIf x = 9 Then
                kotae(0) = "b"

            ElseIf x = 10 Then
                kotae(0) = "y"
            End If
            Do
                ' Requiring s1a·k4 < s2a·k3 keeps the collected coefficient k4·s1a - k3·s2a
                ' strictly negative, so it is never zero and the first sign flip below always
                ' applies.
                Do
                    s1a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        s1a *= -1
                    End If
                    s2a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        s2a *= -1
                    End If
                    k3 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        k3 *= -1
                    End If
                    If k3 = 1 Then
                        k3 = -1
                    End If
                    k4 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        k4 *= -1
                    End If
                    If k4 = 1 Then
                        k4 = -1
                    End If
                Loop Until s1a * k4 < s2a * k3
                ' Here s1a follows the bracket constant, so positive values carry a plus and 1
                ' shows as a bare plus.
                Select Case s1a
                    Case Is < -1
                        s1 = s1a.ToString
                    Case -1
                        s1 = "-"
                    Case 1
                        s1 = "+"
                    Case Is > 1
                        s1 = "+" & s1a.ToString
                End Select
                Select Case s2a
                    Case Is < -1
                        s2 = s2a.ToString
                    Case -1
                        s2 = "-"
                    Case 1
                        s2 = ""
                    Case Is > 1
                        s2 = s2a.ToString
                End Select


                k2 = k3.ToString
                If k2 = "-1" Then
                    k2 = "-"
                End If
                k1 = k4.ToString
                If k1 = "-1" Then
                    k1 = "-"
                End If

                ' s3 leads its bracket and is written without a plus; s4 trails and gets one when
                ' positive.
                s3 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    s3 *= -1
                End If
                If s3 < 0 Then
                    kotae(1) = s3.ToString
                Else
                    kotae(1) = s3.ToString
                End If
                s4 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    s4 *= -1
                End If
                If s4 < 0 Then
                    kotae(2) = s4.ToString
                Else
                    kotae(2) = "+" & s4.ToString
                End If
                ' With s1a = 1, s2a = 2, k3 = 2, k4 = 3, s3 = 4 and s4 = 3, this reads
                ' 3(4+x)=2(2x+3).
                monst(j) = k1 & "(" & kotae(1) & s1 & kotae(0) & ")=" & k2 & "(" & s2 & kotae(0) & kotae(2) & ")"
                ' Expanding gives (k4·s1a - k3·s2a)·v = k3·s4 - k4·s3. The example gives k9 = -6
                ' and k10 = -1, flipped to 6 and 1, so x=6 and both sides equal 30.
                k9 = k3 * s4 - k4 * s3
                k10 = k4 * s1a - k3 * s2a

                If k10 < 0 Then
                    k9 *= -1
                    k10 *= -1
                End If
                If k10 < 0 Then
                    k9 *= -1
                    k10 *= -1
                End If
                'k9とk10を約分する
                wari = 1
                ' Same reduction as in Mon2; the outer loop accepts only k10 = 1, so every answer
                ' here is an integer.
                For n = 1 To 150
                    If k9 Mod n = 0 And k10 Mod n = 0 Then
                        wari = n
                    End If
                Next

                k9 /= wari
                k10 /= wari
            Loop Until k10 = 1

            If k10 = 1 Then
                mkota(j) = kotae(0) & "=" & k9.ToString

            Else

                If k9 < 0 Then
                    kefuda = "-"
                Else
                    kefuda = ""


                End If
                If k9 = 0 Then
                    mkota(j) = kotae(0) & "=0"
                Else
                    mkota(j) = kotae(0) & "=" & kefuda & "#" & Math.Abs(k9).ToString & "/" & k10.ToString & "#"
                End If
            End If
            '方程式の途中
            Select Case k4 * s1a
                ' The coefficient k4·s1a stays on the left with its own sign; the example gives
                ' 3x.
                Case Is < -1
                    s1 = (k4 * s1a).ToString
                Case -1
                    s1 = "-"
                Case 1
                    s1 = ""
                Case Is > 1
                    s1 = (k4 * s1a).ToString
            End Select

            ' k3·s2a moves left with its sign flipped, e.g. 4 becomes -4.
            Select Case k3 * s2a
                Case Is < -1
                    s2 = "+" & Math.Abs(k3 * s2a).ToString
                Case -1
                    s2 = "+"
                Case 1
                    s2 = "-"
                Case Is > 1
                    s2 = "-" & Math.Abs(k3 * s2a).ToString
            End Select

            ' k3·s4 stays on the right and k4·s3 arrives with its sign flipped, so the example
            ' step reads 3x-4x=6-12.
            kotae(2) = (k3 * s4).ToString
            If k4 * s3 < 0 Then
                kotae(1) = "+" & Math.Abs(k4 * s3).ToString
            Else
                kotae(1) = "-" & Math.Abs(k4 * s3).ToString

            End If
            stkota(j) = s1 & kotae(0) & s2 & kotae(0) & "=" & kotae(2) & kotae(1)


            ' The collected coefficient is always negative here; the example gives -x=-6.
            Select Case k4 * s1a - k3 * s2a
                Case Is < -1
                    s1 = (k4 * s1a - k3 * s2a).ToString
                Case -1
                    s1 = "-"
                Case 1
                    s1 = ""
                Case Is > 1
                    s1 = (k4 * s1a - k3 * s2a).ToString
            End Select
            kotae(2) = (s4 * k3 - s3 * k4).ToString
            stkota(j + 10) = s1 & kotae(0) & "=" & kotae(2)

            If stkota(j + 10) = mkota(j) Then
                stkota(j + 20) = ""
            Else
                stkota(j + 20) = mkota(j)

            End If

        Next
        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next


        PictureBox1.Image = img
    End Sub

    ''' <summary>
    ''' Problems take the form s1·v + k3(s2·v + s3) = s4. The answer (s4 - k3·s3) / (s1a + k3·s2a)
    ''' is kept only when its reduced denominator is 1 to 5.
    ''' </summary>
    Sub Mon5()
        syoki()
        miti(1) = 3
        miti(2) = 2

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の方程式を解きなさい。"
        Dim s1a, s2a, k3, k9, k10, wari, s3, s4 As Integer
        Dim s1, s2, k1, k2, kefuda As String
        Dim kotae(10) As String

        s1 = ""
        s2 = 22
        k1 = ""
        k2 = ""
        kefuda = ""
        kotae(0) = ""
        kotae(1) = ""
        kotae(2) = ""
        kotae(3) = ""
        kotae(4) = ""
        kotae(5) = ""

        For j = 1 To 10
            Dim x As Integer
            x = rnd.Next(0, 11)
            If x >= 0 And x <= 7 Then
                kotae(0) = "x"
            ElseIf x = 8 Then
                kotae(0) = "a"
            ElseIf x = 9 Then
                kotae(0) = "b"

            ElseIf x = 10 Then
                kotae(0) = "y"
            End If

            Do
                ' The collected coefficient s1a + k3·s2a must be nonzero; otherwise the unknown
                ' would cancel.
                Do
                    s1a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        s1a *= -1
                    End If
                    s2a = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        s2a *= -1
                    End If
                    k3 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        k3 *= -1
                    End If
                    If k3 = 1 Then
                        k3 = -1
                    End If
                Loop Until s1a + k3 * s2a <> 0

                Select Case s1a
                    Case Is < -1
                        s1 = s1a.ToString
                    Case -1
                        s1 = "-"
                    Case 1
                        s1 = ""
                    Case Is > 1
                        s1 = s1a.ToString
                End Select
                Select Case s2a
                    Case Is < -1
                        s2 = s2a.ToString
                    Case -1
                        s2 = "-"
                    Case 1
                        s2 = ""
                    Case Is > 1
                        s2 = s2a.ToString
                End Select
                ' k3 follows the leading term, so positive multipliers carry a plus and -1 becomes
                ' a bare minus.
                Select Case k3
                    Case Is < -1
                        k2 = k3.ToString
                    Case -1
                        k2 = "-"
                    Case 1
                        k2 = "+"
                    Case Is > 1
                        k2 = "+" & k3.ToString
                End Select
                s3 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    s3 *= -1
                End If
                If s3 < 0 Then
                    kotae(1) = s3.ToString
                Else
                    kotae(1) = "+" & s3.ToString
                End If


                ' The right side s4 is drawn from -10 to 9 and may be zero.
                s4 = rnd.Next(0, 20) - 10
                k1 = s4.ToString


                ' With s1a = 2, k3 = 3, s2a = 1, s3 = 1 and s4 = 5, this reads 2x+3(x+1)=5.
                monst(j) = s1 & kotae(0) & k2 & "(" & s2 & kotae(0) & kotae(1) & ")=" & k1


                ' Expanding gives (s1a + k3·s2a)·v = s4 - k3·s3; the example gives 2 over 5,
                ' printed as x=#2/5#.
                k9 = s4 - k3 * s3

                k10 = s1a + k3 * s2a 'k10を分母とする


                If k10 < 0 Then
                    k9 *= -1
                    k10 *= -1
                End If
                If k10 < 0 Then
                    k9 *= -1
                    k10 *= -1
                End If
                'k9とk10を約分する
                wari = 1
                ' Same reduction as in Mon2; |k10| is at most 9 + 81 = 90, so a zero numerator
                ' reduces to the denominator 1.
                For n = 1 To 150
                    If k9 Mod n = 0 And k10 Mod n = 0 Then
                        wari = n
                    End If
                Next

                k9 /= wari
                k10 /= wari
            Loop Until k10 = 1 Or k10 = 2 Or k10 = 3 Or k10 = 4 Or k10 = 5

            If k10 = 1 Then
                mkota(j) = kotae(0) & "=" & k9.ToString

            Else

                If k9 < 0 Then
                    kefuda = "-"
                Else
                    kefuda = ""


                End If
                If k9 = 0 Then
                    mkota(j) = kotae(0) & "=0"
                Else
                    mkota(j) = kotae(0) & "=" & kefuda & "#" & Math.Abs(k9).ToString & "/" & k10.ToString & "#"
                End If
            End If
            '方程式の途中
            Select Case k3 * s2a
                ' The expanded bracket term stays on the left with its own sign, so positive
                ' values carry a plus.
                Case Is < -1
                    s2 = (k3 * s2a).ToString
                Case -1
                    s2 = "-"
                Case 1
                    s2 = "+"
                Case Is > 1
                    s2 = "+" & (k3 * s2a).ToString
            End Select


            ' k3·s3 moves right with its sign flipped, giving 2x+3x=5-3 in the example.
            If k3 * s3 < 0 Then
                kotae(1) = "+" & Math.Abs(k3 * s3).ToString
            Else
                kotae(1) = "-" & Math.Abs(k3 * s3).ToString

            End If
            stkota(j) = s1 & kotae(0) & s2 & kotae(0) & "=" & k1 & kotae(1)


            Select Case s1a + k3 * s2a
                ' The coefficient is nonzero by the retry; the example gives 5x=2.
                Case Is < -1
                    s1 = (s1a + k3 * s2a).ToString
                Case -1
                    s1 = "-"
                Case 1
                    s1 = ""
                Case Is > 1
                    s1 = (s1a + k3 * s2a).ToString
            End Select
            k1 = (s4 - k3 * s3).ToString
            stkota(j + 10) = s1 & kotae(0) & "=" & k1

            ' As in Mon3, the third step line is empty when the second step already reads as the
            ' answer.
            If stkota(j + 10) = mkota(j) Then
                stkota(j + 20) = ""
            Else
                stkota(j + 20) = mkota(j)

            End If

        Next

        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
                Gyou2(470, 55 * (i - 1) + 55, mkota(i), 25)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 25)
            End If
        Next


        PictureBox1.Image = img
    End Sub

End Class
