' Generates worksheets of ten signed-number problems and draws them into the shared image shown in
' PictureBox1. The problem types are integer addition and subtraction, integer and decimal sums
' written without brackets, fraction sums, and integer and decimal products. Each generator calls
' syoki first, sets miti(1) and clears the 600×610 drawing area before filling the shared arrays.
' monst(0) holds the instruction heading, monst(1..10) the problem text and mkota(1..10) the
' answers; stkota(i), stkota(i+10) and stkota(i+20) hold up to three worked steps for problem i,
' and an empty string ends the steps early. The hand-off buttons copy these arrays into mondai,
' monkotas, moniti and monstkota before opening another form, so a generator must run first for
' that form to receive a fresh set.
Partial Public Class Form11
    ''' <summary>
    ''' Builds ten integer addition or subtraction problems with operands from −20 to 20, each
    ''' written in brackets with an explicit sign, e.g. (+5)-(-3).
    ''' </summary>
    Public Sub Mon5()
        syoki()
        miti(1) = 1
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        Dim a As Integer, b As Integer
        Dim a1 As String, b1 As String
        Dim haiti As Boolean, j As Integer
        a1 = ""
        b1 = ""
        monst(0) = "次の計算をしなさい。"
        haiti = False
        j = 1
        ' j advances only when a pair is accepted, so a rejected draw just costs one more pass
        ' until ten problems are stored.
        Do
            haiti = False
            ' rnd.Next(0, 41) returns 0..40, so each operand falls in −20..20.
            a = 20 - rnd.Next(0, 41)
            b = 20 - rnd.Next(0, 41)
            ' A pair where both operands are zero is rejected through haiti.
            If a = 0 And b = 0 Then
                haiti = True
            End If

            If haiti = False Then
                ' Zero is shown bare and other values in brackets with their sign, e.g. −7 gives
                ' (-7) and 7 gives (+7).
                Select Case a
                    Case Is < 0
                        a1 = "(" + a.ToString + ")"
                    Case 0
                        a1 = "0"
                    Case Is > 0
                        a1 = "(+" + a.ToString + ")"
                End Select

                Select Case b
                    Case Is < 0
                        b1 = "(" + b.ToString + ")"
                    Case 0
                        b1 = "0"
                    Case Is > 0
                        b1 = "(+" + b.ToString + ")"
                End Select

                ' Coin flip between a subtraction and an addition problem.
                If rnd.Next(0, 2) < 1 Then
                    monst(j) = a1 + "-" + b1
                    mkota(j) = (a - b).ToString
                    ' For subtraction, step one rewrites the problem as adding the opposite, so b1
                    ' is rebuilt with its sign flipped, e.g. (-7)-(+3) becomes (-7)+(-3).
                    Select Case b
                        Case Is < 0
                            b1 = "(+" + (-1 * b).ToString + ")"
                        Case 0
                            b1 = "0"
                        Case Is > 0
                            b1 = "(" + (-1 * b).ToString + ")"
                    End Select
                    stkota(j) = a1 + "+" + b1

                    ' From here b holds the negated subtrahend, so the sign tests below treat the
                    ' problem as an addition. The later b = 0 check still works because negating
                    ' zero leaves zero.
                    b = -1 * b

                    ' Step two puts the sign of the sum in front of the magnitudes. When the signs
                    ' match the magnitudes are added, e.g. a=−7, b=−3 gives -(7+3) and then -10 as
                    ' step three.
                    If a >= 0 And b >= 0 Then
                        stkota(j + 10) = "+(" & System.Math.Abs(a) & "+" & System.Math.Abs(b) & ")"
                        stkota(j + 20) = mkota(j)
                    ElseIf a <= 0 And b <= 0 Then
                        stkota(j + 10) = "-(" & System.Math.Abs(a) & "+" & System.Math.Abs(b) & ")"
                        stkota(j + 20) = mkota(j)
                    Else
                        ' With mixed signs the sign comes from the answer and the larger magnitude
                        ' is written first, e.g. a=−8, b=5 gives answer −3 and -(8-5); mkota(j) is
                        ' a string compared to 0 through implicit conversion.
                        If mkota(j) > 0 Then
                            If System.Math.Abs(a) > System.Math.Abs(b) Then
                                stkota(j + 10) = "+(" & System.Math.Abs(a) & "-" & System.Math.Abs(b) & ")"
                                stkota(j + 20) = mkota(j)
                            Else
                                stkota(j + 10) = "+(" & System.Math.Abs(b) & "-" & System.Math.Abs(a) & ")"
                                stkota(j + 20) = mkota(j)
                            End If
                        Else
                            If System.Math.Abs(a) > System.Math.Abs(b) Then
                                stkota(j + 10) = "-(" & System.Math.Abs(a) & "-" & System.Math.Abs(b) & ")"
                                stkota(j + 20) = mkota(j)
                            Else
                                stkota(j + 10) = "-(" & System.Math.Abs(b) & "-" & System.Math.Abs(a) & ")"
                                stkota(j + 20) = mkota(j)
                            End If
                        End If
                    End If
                Else
                    ' Addition skips the rewrite, so the sign form is step one, the answer is step
                    ' two and step three is left empty.
                    monst(j) = a1 + "+" + b1
                    mkota(j) = (a + b).ToString
                    If a >= 0 And b >= 0 Then
                        stkota(j) = "+(" & System.Math.Abs(a) & "+" & System.Math.Abs(b) & ")"
                        stkota(j + 10) = mkota(j)
                    ElseIf a <= 0 And b <= 0 Then
                        stkota(j) = "-(" & System.Math.Abs(a) & "+" & System.Math.Abs(b) & ")"
                        stkota(j + 10) = mkota(j)
                    Else
                        If mkota(j) > 0 Then
                            If System.Math.Abs(a) > System.Math.Abs(b) Then
                                stkota(j) = "+(" & System.Math.Abs(a) & "-" & System.Math.Abs(b) & ")"
                                stkota(j + 10) = mkota(j)
                            Else
                                stkota(j) = "+(" & System.Math.Abs(b) & "-" & System.Math.Abs(a) & ")"
                                stkota(j + 10) = mkota(j)
                            End If
                        Else
                            If System.Math.Abs(a) > System.Math.Abs(b) Then
                                stkota(j) = "-(" & System.Math.Abs(a) & "-" & System.Math.Abs(b) & ")"
                                stkota(j + 10) = mkota(j)
                            Else
                                stkota(j) = "-(" & System.Math.Abs(b) & "-" & System.Math.Abs(a) & ")"
                                stkota(j + 10) = mkota(j)
                            End If
                        End If
                    End If
                    stkota(j + 20) = ""

                End If

                ' When either operand is zero the steps collapse to the answer alone.
                If b = 0 Then
                    stkota(j) = mkota(j)
                    stkota(j + 10) = ""
                    stkota(j + 20) = ""
                End If

                If a = 0 Then
                    stkota(j) = mkota(j)
                    stkota(j + 10) = ""
                    stkota(j + 20) = ""
                End If
                j = j + 1
                If j > 10 Then Exit Do
            End If
        Loop

        ' The heading is drawn at the top, then one row every 55 pixels from 55 to 550. The answer
        ' is appended after = only while RadioButton5 is checked.
        Gyou2(0, 0, monst(0), 15)
        For i As Integer = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i) + "=" + mkota(i), 15)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i), 15)
            End If
        Next
        PictureBox1.Image = img
    End Sub

    ''' <summary>
    ''' Builds ten integer sums written without brackets, e.g. -4+6, where the sign of the second
    ''' number doubles as the operator. Operands lie in −20..20 and, unlike Mon5, a 0 and 0 pair is
    ''' not rejected.
    ''' </summary>
    Public Sub Mon6()
        syoki()
        miti(1) = 1
        Dim a As Integer, b As Integer, a1 As String, b1 As String
        a1 = ""
        b1 = ""
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の計算をしなさい。"
        For i As Integer = 1 To 10
            a = 20 - rnd.Next(0, 41)
            b = 20 - rnd.Next(0, 41)
            a1 = a.ToString
            Select Case b
                Case Is < 0
                    b1 = b.ToString
                Case 0
                    ' A zero second term has no sign of its own, so +0 or -0 is picked at random
                    ' to keep the operator form.
                    If rnd.Next(0, 2) < 1 Then
                        b1 = "+0"
                    Else
                        b1 = "-0"
                    End If
                Case Is > 0
                    b1 = "+" + b.ToString
            End Select
            monst(i) = a1 + b1
            mkota(i) = (a + b).ToString
            ' Step one restores the bracketed form, e.g. -4+6 becomes (-4)+(+6), and step two is
            ' the answer. b1 already carries its sign, so 5-3 becomes (+5)+(-3).
            Select Case a
                Case Is < 0
                    stkota(i) = "(" + a.ToString + ")+(" + b1 + ")"
                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""
                ' With a zero first term, or a zero second term below, only the answer is kept.
                Case 0
                    stkota(i) = mkota(i)
                    stkota(i + 10) = ""
                    stkota(i + 20) = ""
                Case Is > 0
                    stkota(i) = "(+" + a.ToString + ")+(" + b1 + ")"
                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""
            End Select
            If b = 0 Then
                stkota(i) = mkota(i)
                stkota(i + 10) = ""
                stkota(i + 20) = ""
            End If
        Next
        Gyou2(0, 0, monst(0), 15)
        For i As Integer = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i) + "=" + mkota(i), 15)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i), 15)
            End If
        Next
        PictureBox1.Image = img
    End Sub

    ''' <summary>
    ''' Builds decimal versions of the Mon6 sums. Operands are drawn as integers and divided by 10
    ''' or 100 only for display, so each answer comes from one division of an exact integer sum
    ''' rather than from adding floating-point values.
    ''' </summary>
    Public Sub Mon7()
        syoki()
        miti(1) = 1
        Dim a As Integer, b As Integer, a1 As String, b1 As String
        a1 = ""
        b1 = ""
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の計算をしなさい。"
        ' Problems 1–4 use tenths. a is either −99..100 over 10, or a multiple of 10 over 10,
        ' which is a whole number; b is −99..100 over 10. For example, a=35 and b=−120 give 3.5-12
        ' with answer −8.5.
        For i As Integer = 1 To 4
            If rnd.Next(0, 2) < 1 Then
                a = 100 - rnd.Next(0, 200)
            Else
                a = (10 - rnd.Next(0, 20)) * 10
            End If
            b = 100 - rnd.Next(0, 200)

            ' Integer / yields a Double, and ToString formats it with the current culture's
            ' decimal separator.
            a1 = (a / 10).ToString
            Select Case b
                Case Is < 0
                    b1 = (b / 10).ToString
                Case 0
                    If rnd.Next(0, 2) < 1 Then
                        b1 = "+0"
                    Else
                        b1 = "-0"
                    End If
                Case Is > 0
                    b1 = "+" + (b / 10).ToString
            End Select
            monst(i) = a1 + b1
            mkota(i) = ((a + b) / 10).ToString
        Next

        ' Problems 5–8 pair one hundredths operand (−999..1000 over 100) with one built from a
        ' multiple of 10 or 100, so the other operand is in tenths or whole; which side gets the
        ' hundredths is random.
        For i As Integer = 5 To 8
            If rnd.Next(0, 2) < 1 Then
                a = 1000 - rnd.Next(0, 2000)
                If rnd.Next(0, 2) < 1 Then
                    b = (100 - rnd.Next(0, 200)) * 10
                Else
                    b = (10 - rnd.Next(0, 20)) * 100
                End If
                a1 = (a / 100).ToString
                Select Case b
                    Case Is < 0
                        b1 = (b / 100).ToString
                    Case 0
                        If rnd.Next(0, 2) < 1 Then
                            b1 = "+0"
                        Else
                            b1 = "-0"
                        End If
                    Case Is > 0
                        b1 = "+" + (b / 100).ToString
                End Select

                monst(i) = a1 + b1
                mkota(i) = ((a + b) / 100).ToString
            Else
                If rnd.Next(0, 2) < 1 Then
                    a = (100 - rnd.Next(0, 200)) * 10
                Else
                    a = (10 - rnd.Next(0, 20)) * 100
                End If

                b = 1000 - rnd.Next(0, 2000)
                a1 = (a / 100).ToString
                Select Case b
                    Case Is < 0
                        b1 = (b / 100).ToString
                    Case 0
                        If rnd.Next(0, 2) < 1 Then
                            b1 = "+0"
                        Else
                            b1 = "-0"
                        End If
                    Case Is > 0
                        b1 = "+" + (b / 100).ToString
                End Select

                monst(i) = a1 + b1
                mkota(i) = ((a + b) / 100).ToString
            End If
        Next

        ' In problems 9 and 10, b is in hundredths and a is in either hundredths or tenths.
        For i As Integer = 9 To 10
            If rnd.Next(0, 2) < 1 Then
                a = 1000 - rnd.Next(0, 2000)
            Else
                a = (100 - rnd.Next(0, 200)) * 10
            End If
            b = 1000 - rnd.Next(0, 2000)
            a1 = (a / 100).ToString

            Select Case b
                Case Is < 0
                    b1 = (b / 100).ToString
                Case 0
                    If rnd.Next(0, 2) < 1 Then
                        b1 = "+0"
                    Else
                        b1 = "-0"
                    End If
                Case Is > 0
                    b1 = "+" + (b / 100).ToString
            End Select

            monst(i) = a1 + b1
            mkota(i) = ((a + b) / 100).ToString
        Next

        ' These problems have no worked steps: step one is the answer and the others are empty.
        For i As Integer = 1 To 10
            stkota(i) = mkota(i)
            stkota(i + 10) = ""
            stkota(i + 20) = ""
        Next
        Gyou2(0, 0, monst(0), 15)
        For i As Integer = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i) + "=" + mkota(i), 15)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i), 15)
            End If
        Next
        PictureBox1.Image = img
    End Sub

    ''' <summary>
    ''' Builds ten sums or differences of two proper fractions with denominators up to 10. It
    ''' produces a reduced answer and steps written over the denominator e returned by Smallbai.
    ''' Each fraction is written as numerator/denominator between # marks, and a leading - sits
    ''' outside the marks.
    ''' </summary>
    Public Sub Mon8()
        syoki()
        miti(1) = 1
        Dim kai As Integer, a As Integer, b As Integer, c As Integer, d As Integer, e As Integer, f As Integer, h As Integer
        Dim i As Integer, j As Integer, k As Integer
        Dim a1 As String, b1 As String, c1 As String, d1 As String
        a1 = ""
        b1 = ""
        c1 = ""
        d1 = ""
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の計算をしなさい。"
        kai = 1

        ' kai advances only when the first fraction is accepted, so rejected draws just repeat.
        Do
            a = rnd.Next(1, 11)
            c = rnd.Next(1, 11)
            i = a
            j = c
            k = 1
            ' Finds the largest kk up to 15 that divides both values. Since both are at most 10,
            ' this reduces a/c fully, e.g. 6/8 becomes 3/4.
            For kk As Integer = 1 To 15
                If i Mod kk = 0 And j Mod kk = 0 Then
                    k = kk
                End If
            Next
            a = i / k
            c = j / k

            ' Improper fractions and whole numbers such as 3/1 fall into the empty branch, so the
            ' outer loop draws again.
            If c <= a Or c = 1 Then

            Else
                If rnd.Next(0, 2) < 1 Then
                    f = -1
                    d1 = "-"
                Else
                    f = 1
                    d1 = ""
                End If


                a1 = "#" + a.ToString + "/" + c.ToString + "#"
                ' The second fraction is redrawn in place until it is also a reduced proper
                ' fraction.
                Do
                    b = rnd.Next(1, 11)
                    d = rnd.Next(1, 11)
                    i = b
                    j = d
                    k = 1
                    For kk As Integer = 1 To 15
                        If i Mod kk = 0 And j Mod kk = 0 Then
                            k = kk
                        End If
                    Next
                    b = i / k
                    d = j / k
                Loop While d <= b Or d = 1

                If rnd.Next(0, 2) < 1 Then
                    h = -1
                    c1 = "-"
                Else
                    h = 1
                    c1 = "+"
                End If
                b1 = "#" + b.ToString + "/" + d.ToString + "#"
                monst(kai) = d1 + a1 + c1 + b1
                ' Combines both fractions over c*d with each sign applied, e.g. 1/2 - 1/3 gives i
                ' = 1*3 − 1*2 = 1 and j = 6. Mod gives a zero remainder for negative multiples
                ' too, so negative numerators reduce as well.
                i = f * a * d + h * b * c
                j = c * d
                k = 1
                For kk As Integer = 1 To 15
                    If i Mod kk = 0 And j Mod kk = 0 Then
                        k = kk
                    End If
                Next
                i = i / k
                j = j / k

                ' The divisor search stops at 15, so a second pass removes what is left when the
                ' common factor is larger, e.g. 20/60 is divided by 10 first and by 2 next.
                k = 1
                For kk As Integer = 1 To 15
                    If i Mod kk = 0 And j Mod kk = 0 Then
                        k = kk
                    End If
                Next
                i = i / k
                j = j / k
                ' e is the denominator used in the step strings; the numerators are rescaled to it
                ' as a*e/c and b*e/d.
                e = Smallbai(c, d)
                ' A reduced denominator of 1 means a whole-number answer, written without # marks.
                If j = 1 Then
                    mkota(kai) = i.ToString
                    If i = 0 Then
                        mkota(kai) = "0"
                    End If

                    ' Step one shows both numerators over e with the original operator, and step
                    ' two shows the combined numerator over e. f*a*e/c is Double division, so it
                    ' prints as a whole number only when c divides a*e.
                    stkota(kai) = "#" + (f * a * e / c).ToString + c1 + (b * e / d).ToString + "/" + e.ToString + "#"
                    stkota(kai + 10) = "#" + (f * a * e / c + h * b * e / d).ToString + "/" + e.ToString + "#"
                    ' Step three is kept only when the combined fraction differs as text from the
                    ' answer, such as when it still reduces; otherwise it is left empty.
                    If stkota(kai + 10) = mkota(kai) Then
                        stkota(kai + 20) = ""
                    Else
                        stkota(kai + 20) = mkota(kai)
                    End If
                Else
                    ' Negative answers put the minus sign in front of the marked fraction, e.g.
                    ' -#1/6#.
                    If i < 0 Then
                        mkota(kai) = "-#" + (System.Math.Abs(i)).ToString + "/" + j.ToString + "#"
                    Else
                        mkota(kai) = "#" + i.ToString + "/" + j.ToString + "#"
                    End If
                    If i = 0 Then
                        mkota(kai) = "0"
                    End If

                    stkota(kai) = "#" + (f * a * e / c).ToString + c1 + (b * e / d).ToString + "/" + e.ToString + "#"
                    stkota(kai + 10) = "#" + (f * a * e / c + h * b * e / d).ToString + "/" + e.ToString + "#"
                    If stkota(kai + 10) = mkota(kai) Then
                        stkota(kai + 20) = ""
                    Else
                        stkota(kai + 20) = mkota(kai)
                    End If
                End If
                kai = kai + 1
                If kai > 10 Then Exit Do
            End If

        Loop
        ' Same layout as the other generators, with kai reused as the row counter.
        Gyou2(0, 0, monst(0), 15)
        For kai = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (kai - 1) + 55, "(" + kai.ToString + ") " + monst(kai) + "=" + mkota(kai), 15)
            Else
                Gyou2(0, 55 * (kai - 1) + 55, "(" + kai.ToString + ") " + monst(kai), 15)
            End If

        Next
        PictureBox1.Image = img
    End Sub

    ''' <summary>
    ''' Builds ten integer products with independent random signs. One factor is 0..20 and the other
    ''' 1..10, with the side chosen at random, so at most one factor can be zero.
    ''' </summary>
    Public Sub Mon9()

        syoki()
        miti(1) = 1
        Dim a As Integer, b As Integer, c As Integer, d As Integer
        Dim a1 As String, b1 As String, c1 As String, d1 As String
        a1 = ""
        b1 = ""
        c1 = ""
        d1 = ""
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の計算をしなさい。"
        For kai As Integer = 1 To 10
            If rnd.Next(0, 2) < 1 Then
                a = rnd.Next(0, 21)
                b = rnd.Next(1, 11)

            Else
                a = rnd.Next(1, 11)
                b = rnd.Next(0, 21)
            End If

            If rnd.Next(0, 2) < 1 Then
                c = -1
                c1 = "-"
            Else
                c = 1
                c1 = "+"
            End If
            ' Each factor is written with its sign in brackets, e.g. (-6), but a zero factor is
            ' shown bare as 0.
            a1 = "(" + c1 + a.ToString + ")"
            If rnd.Next(0, 2) < 1 Then
                d = -1
                d1 = "-"
            Else
                d = 1
                d1 = "+"
            End If
            b1 = "(" + d1 + b.ToString + ")"
            If a = 0 Then
                a1 = "0"
            End If
            If b = 0 Then
                b1 = "0"
            End If
            monst(kai) = a1 + "×" + b1
            mkota(kai) = (c * a * d * b).ToString
            ' Step one states the product's sign from c*d ahead of the magnitudes, e.g. (-6)×(+3)
            ' gives -(6×3); step two is then −18.
            If c * d = -1 Then
                stkota(kai) = "-(" + a.ToString + "×" + b.ToString + ")"
            Else
                stkota(kai) = "+(" + a.ToString + "×" + b.ToString + ")"
            End If
            stkota(kai + 10) = mkota(kai)
            stkota(kai + 20) = ""
            ' A zero factor makes the answer 0, so only the answer is kept.
            If a = 0 Or b = 0 Then
                stkota(kai) = mkota(kai)
                stkota(kai + 10) = ""
                stkota(kai + 20) = ""
            End If
        Next
        Gyou2(0, 0, monst(0), 15)
        For kai = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (kai - 1) + 55, "(" + kai.ToString + ") " + monst(kai) + "=" + mkota(kai), 15)
            Else
                Gyou2(0, 55 * (kai - 1) + 55, "(" + kai.ToString + ") " + monst(kai), 15)
            End If

        Next

        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Builds ten products of signed tenths. Either both factors are 0.1..1.0, or one is 0..9.8 and
    ''' the other 0.1..1.0, so at most one factor can be zero.
    ''' </summary>
    Public Sub Mon10()
        syoki()
        miti(1) = 1
        Dim a As Integer, b As Integer, c As Integer, d As Integer
        Dim a1 As String, b1 As String, c1 As String, d1 As String
        a1 = ""
        b1 = ""
        c1 = ""
        d1 = ""
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の計算をしなさい。"
        For kai As Integer = 1 To 10
            If rnd.Next(0, 2) < 1 Then
                c = -1
                c1 = "-"
            Else
                c = 1
                c1 = "+"
            End If
            If rnd.Next(0, 2) < 1 Then
                d = -1
                d1 = "-"
            Else
                d = 1
                d1 = "+"
            End If


            Select Case rnd.Next(0, 3)
                Case 0
                    a = rnd.Next(1, 11)
                    b = rnd.Next(1, 11)
                Case 1
                    a = rnd.Next(0, 99)
                    b = rnd.Next(1, 11)
                Case 2
                    a = rnd.Next(1, 11)
                    b = rnd.Next(0, 99)
            End Select
            ' a/10 and b/10 are Doubles used only for display. The answer divides the exact
            ' integer product by 100 once, e.g. a=25, b=4 with c=−1 gives (-2.5)×(+0.4) and
            ' −100/100 = −1.
            a1 = "(" + c1 + (a / 10).ToString + ")"
            b1 = "(" + d1 + (b / 10).ToString + ")"
            If a = 0 Then
                a1 = "0"
            End If
            If b = 0 Then
                b1 = "0"
            End If
            mkota(kai) = (c * a * d * b / 100).ToString
            monst(kai) = a1 + "×" + b1
            ' Only the answer is kept as a step.
            stkota(kai) = mkota(kai)
            stkota(kai + 10) = ""
            stkota(kai + 20) = ""

        Next
        Gyou2(0, 0, monst(0), 15)

        For kai = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (kai - 1) + 55, "(" + kai.ToString + ") " + monst(kai) + "=" + mkota(kai), 15)
            Else
                Gyou2(0, 55 * (kai - 1) + 55, "(" + kai.ToString + ") " + monst(kai), 15)
            End If

        Next

        PictureBox1.Image = img
    End Sub

    ''' <summary>
    ''' Copies the current set into the arrays read by other forms: indices 0 to 10 of the heading,
    ''' problems, answers and miti, and 0 to 100 of the steps. It then closes and shows Form12
    ''' again, after the copy.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        For i As Integer = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next

        For i As Integer = 0 To 100
            monstkota(i) = stkota(i)
        Next

        Form12.Close()
        Form12.Show()
    End Sub

    ''' <summary>
    ''' Same hand-off as Button10, opening Form13.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        For i As Integer = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next

        For i As Integer = 0 To 100
            monstkota(i) = stkota(i)
        Next

        Form13.Close()
        Form13.Show()
    End Sub

    ''' <summary>
    ''' Same hand-off as Button10, opening Form14.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        For i As Integer = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next

        For i As Integer = 0 To 100
            monstkota(i) = stkota(i)
        Next

        Form14.Close()
        Form14.Show()
    End Sub

    ''' <summary>
    ''' Asks for confirmation before copying the rendered worksheet image to the clipboard.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Dim dlgResult As DialogResult = MessageBox.Show _
           ("クリックボードにコピーしますか？", "",
           MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        'YesNoが選択された場合
        If dlgResult = DialogResult.Yes Then
            'PictureBox1の画像をクリップボードにコピーする
            With PictureBox1
                If Not .Image Is Nothing Then
                    ' Passing True keeps the image on the clipboard after the program exits.
                    Clipboard.SetDataObject(.Image, True)
                End If
            End With
            MessageBox.Show("クリックボードにコピーしました。")
        End If

    End Sub

    ''' <summary>
    ''' These buttons dispatch to the generators. The numbers do not all match: Button5 and Button6
    ''' run Mon5 and Mon6, and Button11 runs Mon10.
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
    ''' Opens Form15 without copying any arrays first.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click

        Form15.Close()
        Form15.Show()
    End Sub

    ''' <summary>
    ''' Copies the steps and redraws every problem with = and its answer, whatever the radio buttons
    ''' say. It then hides itself and checks RadioButton5, so later generators also show answers.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        For i As Integer = 0 To 100
            monstkota(i) = stkota(i)
        Next

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        Gyou2(0, 0, monst(0), 15)

        For i As Integer = 1 To 10
            Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i) + "=" + mkota(i), 15)

        Next


        PictureBox1.Image = img
        Button12.Hide()
        RadioButton6.Checked = False
        RadioButton5.Checked = True

    End Sub

    ''' <summary>
    ''' Each of TextBox3 to TextBox8 may be empty; otherwise it must parse as 1..10. The first bad
    ''' box is cleared and focused, and the hand-off stops there.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim n As Integer
        If TextBox3.Text <> "" Then
            ' When parsing fails, TryParse leaves n at 0, so n < 1 is true as well; Or evaluates
            ' all three parts either way.
            If Not Integer.TryParse(TextBox3.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox3.Text = ""
                TextBox3.Focus()
                Return
            End If
        End If
        If TextBox4.Text <> "" Then
            If Not Integer.TryParse(TextBox4.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox4.Text = ""
                TextBox4.Focus()
                Return
            End If
        End If
        If TextBox5.Text <> "" Then
            If Not Integer.TryParse(TextBox5.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox5.Text = ""
                TextBox5.Focus()
                Return
            End If
        End If
        If TextBox6.Text <> "" Then
            If Not Integer.TryParse(TextBox6.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox6.Text = ""
                TextBox6.Focus()
                Return
            End If
        End If
        If TextBox7.Text <> "" Then
            If Not Integer.TryParse(TextBox7.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox7.Text = ""
                TextBox7.Focus()
                Return
            End If
        End If
        If TextBox8.Text <> "" Then
            If Not Integer.TryParse(TextBox8.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox8.Text = ""
                TextBox8.Focus()
                Return
            End If
        End If


        ' Only after every box passes are the arrays copied and Form16 opened.
        For i As Integer = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next

        For i As Integer = 0 To 100
            monstkota(i) = stkota(i)
        Next


        Form16.Close()
        Form16.Show()

    End Sub

    ''' <summary>
    ''' Lets only the digits 0–9 and Backspace through in the six number boxes. Setting Handled
    ''' stops any other character from being entered, including minus signs and decimal points.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress, TextBox4.KeyPress, TextBox5.KeyPress, TextBox6.KeyPress, TextBox7.KeyPress, TextBox8.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            e.Handled = True

        End If
    End Sub
End Class
