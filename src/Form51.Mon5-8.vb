' Four problem generators on the partial Form51 class each fill ten slots of the shared arrays
' monst, mkota and stkota with randomly built algebra exercises, then draw them and show img in
' PictureBox1. Each one first calls syoki, paints the 600 by 610 area white through g, and stores
' the heading in monst(0). Slot n, from 1 to 10, then receives the problem text in monst(n), its
' answer in mkota(n) and three lines of working in stkota(n), stkota(n + 10) and stkota(n + 20).
' Fractions are written as numerator/denominator between two '#' marks and are passed to Gyou2 as
' plain text. When RadioButton5 is checked each line is drawn with '=' and its answer, otherwise
' the problem alone.
Option Strict On
Partial Public Class Form51
    ''' <summary>
    ''' Builds ten sums of two terms in the same letter with reduced fractional coefficients, such
    ''' as -#3/2#x+#1/3#x, keeping only draws where at least one coefficient is not a whole number.
    ''' </summary>
    Sub Mon5()
        syoki()

        miti(1) = 1

        ' Clears the whole drawing area so no text from an earlier set stays visible under the new
        ' lines.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        ' Slot 0 holds the heading drawn at the top; problems use slots 1 through 10.
        monst(0) = "次の計算をしなさい。"


        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        Dim e As Integer
        Dim f As Integer
        Dim h As Integer
        Dim i As Integer
        Dim k1, k2 As String

        Dim moji As String = ""
        k1 = ""
        k2 = ""
        Dim k As String
        Dim k3 As String = ""
        Dim k4 As String = ""

        Dim kb1, kb2, kb3 As Boolean

        ' n is the next slot to fill. It advances only when a draw is accepted, so the loop keeps
        ' drawing until ten problems exist.
        Dim n As Integer = 1

        Do
            kb1 = False

            kb2 = False

            kb3 = False
            ' rnd.Next(0, 10) gives 0 to 9, so the letter is x six times in ten, and a, b, ab and
            ' x^ each once in ten.
            Dim r As Integer = rnd.Next(0, 10)


            If r >= 0 And r <= 5 Then
                moji = "x"
            ElseIf r = 6 Then
                moji = "a"
            ElseIf r = 7 Then
                moji = "b"
            ElseIf r = 8 Then
                moji = "ab"
            ElseIf r = 9 Then
                moji = "x^"

            End If


            ' The numerator is 1 to 9 with a random sign and the denominator is 1 to 9 and
            ' positive, so the sign of the fraction sits only in the numerator.
            a = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then a = -1 * a Else a = a
            b = rnd.Next(1, 10)
            e = a
            f = b
            h = 1
            Dim k9 As Integer
            ' Keeps the largest k9 up to 20 that divides both values, which is their greatest
            ' common divisor because both are at most 9 in size. A negative numerator still gives
            ' a zero remainder when it divides evenly. Example: -6 and 4 give h = 2.
            For k9 = 1 To 20
                If e Mod k9 = 0 And f Mod k9 = 0 Then
                    h = k9
                End If
            Next
            ' The division is exact because h divides both values, so CInt only turns the Double
            ' back into an Integer; -6/4 becomes -3/2.
            e = CInt(e / h)
            f = CInt(f / h)
            ' kb1 records whether the first coefficient is still a fraction after reduction.
            If f <> 1 Then
                kb1 = True
            End If
            ' A whole coefficient of 1 or -1 is written as the bare letter or as minus the letter.
            ' e cannot be 0 here because the numerator is never 0. k3 keeps the bare coefficient
            ' for the working line.
            If f = 1 Then
                Select Case e
                    Case Is < -1
                        k1 = e.ToString & moji
                    Case -1
                        k1 = "-" & moji
                    Case 1
                        k1 = moji
                    Case Is > 1
                        k1 = e.ToString & moji
                End Select
                k3 = e.ToString
            Else
                ' The sign comes from a and is written outside the # marks, so the numerator
                ' inside stays positive, e.g. -#3/2#x.
                If a < 0 Then k = "-" Else k = ""
                k1 = k & "#" & Math.Abs(e).ToString & "/" & f.ToString & "#" & moji
                k3 = k & "#" & Math.Abs(e).ToString & "/" & f.ToString & "#"

            End If


            ' a/b now hold the reduced first coefficient, which the answer and working formulas
            ' below use.
            a = e
            b = f

            ' The second coefficient is drawn and reduced in the same way, and kb2 marks a
            ' fraction.
            c = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then c = -1 * c Else c = c
            d = rnd.Next(1, 10)
            e = c
            f = d
            h = 1

            For k9 = 1 To 20
                If e Mod k9 = 0 And f Mod k9 = 0 Then
                    h = k9
                End If
            Next
            e = CInt(e / h)
            f = CInt(f / h)
            If f <> 1 Then
                kb2 = True
            End If


            ' A draw where both coefficients reduce to whole numbers is dropped: the loop repeats
            ' with fresh values and n stays the same.
            If kb1 = False And kb2 = False Then
                kb3 = False
            Else
                kb3 = True
            End If

            If kb3 = True Then


                ' The second term carries its own leading sign, and '+' is added for positive
                ' values so that k1 & k2 reads as a sum, such as '+x' or '+4x'.
                If f = 1 Then
                    Select Case e
                        Case Is < -1
                            k2 = e.ToString & moji
                            k4 = e.ToString
                        Case -1
                            k2 = "-" & moji
                            k4 = e.ToString
                        Case 1
                            k2 = "+" & moji
                            k4 = "+" & e.ToString
                        Case Is > 1
                            k2 = "+" & e.ToString & moji
                            k4 = "+" & e.ToString
                    End Select
                Else
                    If c < 0 Then k = "-" Else k = "+"
                    k2 = k & "#" & Math.Abs(e).ToString & "/" & f.ToString & "#" & moji
                    k4 = k & "#" & Math.Abs(e).ToString & "/" & f.ToString & "#"
                End If


                c = e
                d = f

                monst(n) = k1 & k2

                ' Adds the fractions by cross-multiplying: a/b + c/d = (a*d + c*b)/(b*d). Example:
                ' -3/2 + 1/3 gives -7/6, written -#7/6#x.
                e = a * d + c * b
                f = b * d
                ' b and d are both positive here, so f cannot be negative. The flip would keep any
                ' sign in the numerator.
                If f < 0 Then
                    e = -1 * e
                    f = -1 * f
                End If
                h = 1

                ' f is at most 81, so trying divisors up to 100 finds the full common divisor.
                ' When e is 0 every k9 divides it, so h ends equal to f and the result reduces to
                ' 0/1, which prints as "0".
                For k9 = 1 To 100
                    If e Mod k9 = 0 And f Mod k9 = 0 Then
                        h = k9

                    End If
                Next
                e = CInt(e / h)
                f = CInt(f / h)
                If f = 1 Then
                    Select Case e
                        Case Is < -1
                            mkota(n) = e.ToString & moji
                        Case -1
                            mkota(n) = "-" & moji
                        Case 0
                            mkota(n) = "0"
                        Case 1
                            mkota(n) = moji
                        Case Is > 1
                            mkota(n) = e.ToString & moji
                    End Select
                Else
                    If e < 0 Then k = "-" Else k = ""
                    mkota(n) = k & "#" & Math.Abs(e).ToString & "/" & f.ToString & "#" & moji
                    If e = 0 Then
                        mkota(n) = "0"
                    End If
                End If

                ' The first working line shows the two coefficients side by side between the
                ' marker characters Í and Ì, followed by the letter.
                stkota(n) = "Í" & k3 & k4 & "Ì" & moji

                ' i is what Smallbai returns for the two denominators. Each numerator is scaled by
                ' i over its own denominator so both are written over i.
                i = Smallbai(b, d)

                ' If the scaled second numerator is negative, its own minus sign acts as the
                ' operator; otherwise '+' is inserted. These products use '/', which in VB gives a
                ' Double before ToString.
                If c * i / d < 0 Then
                    stkota(n + 10) = "#" & (a * i / b).ToString & (c * i / d).ToString & "/" & i.ToString & "#" & moji
                Else
                    stkota(n + 10) = "#" & (a * i / b).ToString & "+" & (c * i / d).ToString & "/" & i.ToString & "#" & moji
                End If
                ' The third working line is the final answer. For a zero answer the second line
                ' becomes "0" and the third is cleared, so the working ends at 0.
                stkota(n + 20) = mkota(n)
                If mkota(n) = "0" Then
                    stkota(n + 10) = mkota(n)
                    stkota(n + 20) = ""
                End If
                n = n + 1
                If n > 10 Then Exit Do
            End If
        Loop

        ' The heading is drawn in size 15 at the top left. Problem k0 is drawn at y = 55 * k0, so
        ' (1) lands at 55 and (10) at 550.
        Gyou2(0, 0, monst(0), 15)


        For k0 As Integer = 1 To 10
            ' The checked radio button adds "=" and the stored answer after each problem.
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (k0 - 1) + 55, "(" & k0.ToString & ") " & monst(k0) & "=" & mkota(k0), 20)
            Else
                Gyou2(0, 55 * (k0 - 1) + 55, "(" & k0.ToString & ") " & monst(k0), 20)
            End If
        Next

        ' Shows img in PictureBox1 once all eleven lines are drawn.
        PictureBox1.Image = img

    End Sub

    ''' <summary>
    ''' Builds ten whole-number like-terms problems of the form p·letter + q + r·letter + s, e.g.
    ''' 3x-2-x+4, whose answer collects the letter terms and the constants. Every pass of the loop
    ''' is accepted.
    ''' </summary>
    Sub Mon6()
        syoki()

        miti(1) = 1

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        monst(0) = "次の計算をしなさい。"


        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        Dim e As Integer
        Dim k1, k2, k3, k4, k5, k As String

        Dim moji As String = ""
        k1 = ""
        k3 = ""
        k4 = ""
        k5 = ""

        k2 = ""
        k = ""

        Dim n As Integer = 1


        Dim r As Integer


        Do

            r = rnd.Next(0, 10)

            If r >= 0 And r <= 5 Then
                moji = "x"
            ElseIf r = 6 Then
                moji = "a"
            ElseIf r = 7 Then
                moji = "b"
            ElseIf r = 8 Then
                moji = "ab"
            ElseIf r = 9 Then
                moji = "x^"
            End If


            ' The first letter coefficient is 1 to 9 with a random sign; 1 and -1 print as the
            ' letter or minus the letter.
            a = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then a = -1 * a Else a = a


            Select Case a
                Case Is < -1
                    k1 = a.ToString & moji
                Case -1
                    k1 = "-" & moji
                Case 1
                    k1 = moji
                Case Is > 1
                    k1 = a.ToString & moji
            End Select

            ' k2 keeps the coefficient as a bare signed number for the grouped working line.
            k2 = a.ToString

            b = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then b = -1 * b Else b = b
            ' A constant of 1 is turned into -1, so b is never +1; it always prints with an
            ' explicit sign because it follows a term.
            If b = 1 Then b = -1
            If b < 0 Then
                k4 = b.ToString
            Else
                k4 = "+" & b.ToString
            End If

            ' The second letter term follows other terms, so a positive value gets '+', while k5
            ' keeps the bare signed number for the working.
            c = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then c = -1 * c Else c = c
            Select Case c
                Case Is < -1
                    k3 = c.ToString & moji
                Case -1
                    k3 = "-" & moji
                Case 1
                    k3 = "+" & moji
                Case Is > 1
                    k3 = "+" & c.ToString & moji
            End Select
            If c < 0 Then
                k5 = c.ToString
            Else
                k5 = "+" & c.ToString
            End If


            ' rnd.Next(1, 20) gives 1 to 19, so e runs from -9 to 9. At 0 the last term is left
            ' out.
            e = rnd.Next(1, 20) - 10


            Select Case e
                Case Is < 0
                    k = e.ToString
                Case Is = 0
                    k = ""
                Case Is > 0
                    k = "+" & e.ToString
            End Select

            ' The order is letter term, constant, letter term, constant. Example with a=3, b=-2,
            ' c=-1, e=4 and x: 3x-2-x+4.
            monst(n) = k1 & k4 & k3 & k

            ' The working groups the letter coefficients in parentheses and keeps both constants,
            ' giving (3-1)x-2+4 for the example.
            stkota(n) = "(" & k2 & k5 & ")" & moji & k4 & k


            mkota(n) = ""

            ' The constant part of the answer is built first, with '+' when positive, so it can
            ' sit after the letter part; the example gives "+2".
            d = b + e

            Select Case d
                Case Is < 0
                    mkota(n) = d.ToString
                Case Is = 0
                    mkota(n) = ""
                Case Is > 0
                    mkota(n) = "+" & d.ToString
            End Select

            ' The collected letter coefficient is then placed in front; in the example d = 2 gives
            ' 2x+2.
            d = a + c

            Select Case d
                Case Is < -1
                    mkota(n) = d.ToString & moji & mkota(n)
                Case -1
                    mkota(n) = "-" & moji & mkota(n)
                ' When the letters cancel, the answer is the constant alone, rebuilt without its
                ' leading '+', or "0" when the constant is also zero.
                Case 0
                    If mkota(n) = "" Then
                        mkota(n) = "0"
                    Else
                        mkota(n) = (b + e).ToString
                    End If
                Case 1
                    mkota(n) = moji & mkota(n)
                Case Is > 1
                    mkota(n) = d.ToString & moji & mkota(n)
            End Select

            ' The second working line is the answer itself and the third is left empty.
            stkota(n + 10) = mkota(n)
            stkota(n + 20) = ""

            n = n + 1
            If n > 10 Then Exit Do
        Loop


        Gyou2(0, 0, monst(0), 15)


        For k0 As Integer = 1 To 10
            If RadioButton5.Checked = True Then
                ' These problems are drawn in size 15, smaller than the size 20 the other
                ' generators use.
                Gyou2(0, 55 * (k0 - 1) + 55, "(" & k0.ToString & ") " & monst(k0) & "=" & mkota(k0), 15)
            Else
                Gyou2(0, 55 * (k0 - 1) + 55, "(" & k0.ToString & ") " & monst(k0), 15)
            End If
        Next

        PictureBox1.Image = img

    End Sub

    ''' <summary>
    ''' Builds ten problems mixing two fractional letter terms with two fractional constants, in the
    ''' order letter, constant, letter, constant, and asks for the collected result. Draws where all
    ''' four values reduce to whole numbers are rejected.
    ''' </summary>
    Sub Mon7()
        syoki()

        miti(1) = 1

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        monst(0) = "次の計算をしなさい。"


        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        Dim e As Integer
        Dim f As Integer
        Dim h As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim kk As String
        Dim k1, k2, k3, k4 As String

        Dim moji As String = ""
        k1 = ""
        k2 = ""
        k3 = ""
        k4 = ""
        Dim k5 As String = ""
        Dim k6 As String = ""


        Dim k9, k0 As Integer

        Dim bb, ctk1, ctk2, ctk3, ctk4 As Boolean

        Dim n As Integer = 1

        Do
            bb = False
            ctk1 = False
            ctk2 = False
            ctk3 = False
            ctk4 = False
            Dim r As Integer = rnd.Next(0, 10)

            If r >= 0 And r <= 5 Then
                moji = "x"
            ElseIf r = 6 Then
                moji = "a"
            ElseIf r = 7 Then
                moji = "b"
            ElseIf r = 8 Then
                moji = "ab"
            ElseIf r = 9 Then
                moji = "x^"

            End If


            ' The first coefficient is reduced by its common divisor as in Mon5. ctk1 marks a
            ' remaining fraction, and k5 keeps the coefficient without the letter.
            a = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then a = -1 * a Else a = a
            b = rnd.Next(1, 10)
            i = a
            j = b
            k = 1
            For k9 = 1 To 20
                If i Mod k9 = 0 And j Mod k9 = 0 Then
                    k = k9
                End If
            Next
            i = CInt(i / k)
            j = CInt(j / k)
            If j <> 1 Then
                ctk1 = True
            End If
            If j = 1 Then
                Select Case i
                    Case Is < -1
                        k1 = i.ToString & moji
                    Case -1
                        k1 = "-" & moji
                    Case 1
                        k1 = moji
                    Case Is > 1
                        k1 = i.ToString & moji
                End Select
                k5 = i.ToString
            Else
                If a < 0 Then kk = "-" Else kk = ""
                k1 = kk & "#" & Math.Abs(i).ToString & "/" & j.ToString & "#" & moji
                k5 = kk & "#" & Math.Abs(i).ToString & "/" & j.ToString & "#"
            End If


            a = i
            b = j

            c = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then c = -1 * c Else c = c
            d = rnd.Next(1, 10)
            i = c
            j = d
            k = 1

            For k9 = 1 To 20
                If i Mod k9 = 0 And j Mod k9 = 0 Then
                    k = k9
                End If
            Next
            i = CInt(i / k)
            j = CInt(j / k)
            If j <> 1 Then
                ctk2 = True
            End If
            ' The second letter term carries a leading sign. k6 is its signed coefficient without
            ' the letter, for the working line.
            If j = 1 Then
                Select Case i
                    Case Is < -1
                        k2 = i.ToString & moji
                    Case -1
                        k2 = "-" & moji
                    Case 1
                        k2 = "+" & moji
                    Case Is > 1
                        k2 = "+" & i.ToString & moji
                End Select
                If i < 0 Then
                    k6 = i.ToString
                Else
                    k6 = "+" & i.ToString
                End If
            Else
                If c < 0 Then kk = "-" Else kk = "+"
                k2 = kk & "#" & Math.Abs(i).ToString & "/" & j.ToString & "#" & moji
                k6 = kk & "#" & Math.Abs(i).ToString & "/" & j.ToString & "#"
            End If


            c = i
            d = j
            ' The first constant is reduced the same way and is always written with its sign,
            ' never with a letter; ctk3 marks a fraction.
            e = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then e = -1 * e Else e = e
            f = rnd.Next(1, 10)
            i = e
            j = f
            k = 1
            For k9 = 1 To 20
                If i Mod k9 = 0 And j Mod k9 = 0 Then
                    k = k9
                End If
            Next
            i = CInt(i / k)
            j = CInt(j / k)
            If j <> 1 Then
                ctk3 = True
            End If
            If j = 1 Then
                Select Case i
                    Case Is < 0
                        k3 = i.ToString
                    Case Is = 0
                        k3 = ""
                    Case Is > 0
                        k3 = "+" & i.ToString
                End Select
            Else
                If e < 0 Then kk = "-" Else kk = "+"
                k3 = kk & "#" & Math.Abs(i).ToString & "/" & j.ToString & "#"
            End If


            e = i
            f = j
            ' For the second constant the numerator h gets a random sign. The denominator is drawn
            ' into i and copied to j, and only h and j are reduced.
            h = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then h = -1 * h Else h = h
            i = rnd.Next(1, 10)
            j = i
            k = 1
            For k9 = 1 To 20
                If h Mod k9 = 0 And j Mod k9 = 0 Then
                    k = k9
                End If
            Next
            h = CInt(h / k)
            j = CInt(j / k)
            If j <> 1 Then
                ctk4 = True
            End If


            ' If none of the four values is a fraction, the draw is discarded and n stays the
            ' same.
            If ctk1 = False And ctk2 = False And ctk3 = False And ctk4 = False Then
                bb = False
            Else
                bb = True
            End If

            If bb = True Then

                ' k4 is built only for accepted draws. It always carries a leading sign because it
                ' comes last.
                If j = 1 Then
                    Select Case h
                        Case Is < 0
                            k4 = h.ToString
                        Case Is = 0
                            k4 = ""
                        Case Is > 0
                            k4 = "+" & h.ToString
                    End Select
                Else
                    If h < 0 Then kk = "-" Else kk = "+"
                    k4 = kk & "#" & Math.Abs(h).ToString & "/" & j.ToString & "#"
                End If

                ' i is overwritten with the reduced second-constant denominator, which the
                ' constant sum and Smallbai use below.
                i = j
                monst(n) = k1 & k3 & k2 & k4

                ' Parentheses are used when both letter coefficients are whole, and the Í/Ì
                ' markers when either is a fraction; the two constants follow unchanged.
                If ctk1 = False And ctk2 = False Then
                    stkota(n) = "(" & k5 & k6 & ")" & moji & k3 & k4
                Else
                    stkota(n) = "Í" & k5 & k6 & "Ì" & moji & k3 & k4
                End If

                ' The letter part a/b + c/d is summed and reduced as in Mon5. A zero result leaves
                ' mkota empty so the constant part decides how the answer starts.
                j = a * d + c * b
                k = b * d
                If k < 0 Then
                    j = -1 * j
                    k = -1 * k
                End If
                k9 = 1
                For k0 = 1 To 100
                    If j Mod k0 = 0 And k Mod k0 = 0 Then
                        k9 = k0
                    End If
                Next
                j = CInt(j / k9)
                k = CInt(k / k9)
                If k = 1 Then
                    Select Case j
                        Case Is < -1
                            mkota(n) = j.ToString & moji
                        Case -1
                            mkota(n) = "-" & moji
                        Case 0
                            mkota(n) = ""
                        Case 1
                            mkota(n) = moji
                        Case Is > 1
                            mkota(n) = j.ToString & moji
                    End Select
                Else
                    If j < 0 Then kk = "-" Else kk = ""
                    mkota(n) = kk & "#" & Math.Abs(j).ToString & "/" & k.ToString & "#" & moji
                    If j = 0 Then
                        mkota(n) = ""
                    End If
                End If

                ' The constant part e/f + h/i is appended with its sign. Example: 1/4 and -1/2
                ' give (1*2 - 1*4)/8 = -2/8, reduced to -#1/4#.
                j = e * i + h * f
                k = f * i
                If k < 0 Then
                    j = -1 * j
                    k = -1 * k
                End If
                k9 = 1
                For k0 = 1 To 100
                    If j Mod k0 = 0 And k Mod k0 = 0 Then
                        k9 = k0
                    End If
                Next
                j = CInt(j / k9)
                k = CInt(k / k9)
                ' With the letter part empty, a positive constant is written without '+'. If both
                ' parts are zero the answer becomes "0".
                If k = 1 Then
                    Select Case j
                        Case Is < 0
                            mkota(n) = mkota(n) + j.ToString
                        Case Is = 0
                            If mkota(n) = "" Then
                                mkota(n) = "0"
                            Else
                                mkota(n) = mkota(n)
                            End If
                        Case Is > 0
                            If mkota(n) = "" Then
                                mkota(n) = j.ToString
                            Else
                                mkota(n) = mkota(n) + "+" & j.ToString
                            End If
                    End Select
                Else
                    If j < 0 Then kk = "-" Else kk = "+"
                    Select Case j
                        Case Is < 0
                            mkota(n) = mkota(n) + kk & "#" & Math.Abs(j).ToString & "/" & k.ToString & "#"
                        Case Is = 0
                            If mkota(n) = "" Then
                                mkota(n) = "0"
                            Else
                                mkota(n) = mkota(n)
                            End If
                        Case Is > 0
                            If mkota(n) = "" Then
                                mkota(n) = "#" & Math.Abs(j).ToString & "/" & k.ToString & "#"
                            Else
                                mkota(n) = mkota(n) + kk & "#" & Math.Abs(j).ToString & "/" & k.ToString & "#"
                            End If
                    End Select
                End If


                ' l and m are the Smallbai results for the two letter denominators and the two
                ' constant denominators. Each pair of numerators is rescaled to be written over
                ' them.
                l = Smallbai(b, d)
                m = Smallbai(f, i)

                If c * l / d < 0 Then
                    stkota(n + 10) = "#" & (a * l / b).ToString & (c * l / d).ToString & "/" & l.ToString & "#" & moji
                Else
                    stkota(n + 10) = "#" & (a * l / b).ToString & "+" & (c * l / d).ToString & "/" & l.ToString & "#" & moji
                End If

                ' When both letter coefficients are whole, the fraction form is replaced by the
                ' raw sum in parentheses, such as (2-3)x.
                If ctk1 = False And ctk2 = False Then
                    If c < 0 Then
                        stkota(n + 10) = "(" & a.ToString & c.ToString & ")" & moji
                    Else
                        stkota(n + 10) = "(" & a.ToString & "+" & c.ToString & ")" & moji
                    End If
                End If

                ' The constant part is appended after a literal '+' inside # marks; a negative
                ' second numerator supplies its own minus.
                If h * m / i < 0 Then
                    stkota(n + 10) = stkota(n + 10) & "+#" & (e * m / f).ToString & (h * m / i).ToString & "/" & m.ToString & "#"
                Else
                    stkota(n + 10) = stkota(n + 10) & "+#" & (e * m / f).ToString & "+" & (h * m / i).ToString & "/" & m.ToString & "#"
                End If

                ' The third working line repeats the final answer.
                stkota(n + 20) = mkota(n)

                n = n + 1
                If n > 10 Then Exit Do
            End If
        Loop

        Gyou2(0, 0, monst(0), 15)


        For k0 = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (k0 - 1) + 55, "(" & k0.ToString & ") " & monst(k0) & "=" & mkota(k0), 20)
            Else
                Gyou2(0, 55 * (k0 - 1) + 55, "(" & k0.ToString & ") " & monst(k0), 20)
            End If
        Next

        PictureBox1.Image = img

    End Sub

    ''' <summary>
    ''' Builds ten problems of the form h(a·letter+b)+f(c·letter+e), each factor a whole number from
    ''' -9 to 9 other than 0, and records the expanded and collected forms. Every draw is accepted.
    ''' </summary>
    Sub Mon8()
        syoki()

        miti(1) = 1

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        monst(0) = "次の計算をしなさい。"


        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        Dim e As Integer
        Dim f As Integer
        Dim h As Integer
        Dim k1, k2, k3, k4, k5, k6 As String

        Dim moji As String = ""
        k1 = ""
        k2 = ""
        k3 = ""
        k4 = ""
        k5 = ""
        k6 = ""
        Dim k7 As String = ""
        Dim k8 As String = ""
        Dim k9 As String = ""
        Dim k0 As String = ""

        Dim n As Integer = 1

        Dim r As Integer

        Do

            r = rnd.Next(0, 10)

            If r >= 0 And r <= 5 Then
                moji = "x"
            ElseIf r = 6 Then
                moji = "a"
            ElseIf r = 7 Then
                moji = "b"
            ElseIf r = 8 Then
                moji = "ab"
            ElseIf r = 9 Then
                moji = "x^"

            End If

            a = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then a = -1 * a Else a = a

            Select Case a
                Case Is < -1
                    k1 = a.ToString & moji
                Case -1
                    k1 = "-" & moji
                Case 1
                    k1 = moji
                Case Is > 1
                    k1 = a.ToString & moji
            End Select

            ' b follows the letter term inside the first bracket, so it always shows its sign.
            b = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then b = -1 * b Else b = b
            If b < 0 Then
                k2 = b.ToString
            Else
                k2 = "+" & b.ToString
            End If

            c = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then c = -1 * c Else c = c

            ' c opens the second bracket, so a positive value gets no '+', unlike its product in
            ' k9 below.
            Select Case c
                Case Is < -1
                    k3 = c.ToString & moji
                Case -1
                    k3 = "-" & moji
                Case 1
                    k3 = moji
                Case Is > 1
                    k3 = c.ToString & moji
            End Select


            e = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then e = -1 * e

            If e < 0 Then
                k4 = e.ToString
            Else
                k4 = "+" & e.ToString
            End If


            ' h starts the whole expression: 1 leaves only '(', -1 gives '-(', and a positive
            ' multiplier needs no '+'.
            h = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then h = -1 * h

            Select Case h
                Case Is < -1
                    k5 = h.ToString & "("
                Case -1
                    k5 = "-("
                Case 1
                    k5 = "("
                Case Is > 1
                    k5 = h.ToString & "("
            End Select

            ' f follows the first bracket, so a positive multiplier is preceded by '+'.
            f = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then f = -1 * f

            Select Case f
                Case Is < -1
                    k6 = f.ToString & "("
                Case -1
                    k6 = "-("
                Case 1
                    k6 = "+("
                Case Is > 1
                    k6 = "+" & f.ToString & "("

            End Select

            ' Example with h=2, a=3, b=-1, f=-1, c=1, e=4 and x: 2(3x-1)-(x+4).
            monst(n) = k5 & k1 & k2 & ")" & k6 & k3 & k4 & ")"

            ' Multiplying each bracket out term by term builds the first working line, 6x-2-x-4
            ' for the example.
            Select Case h * a
                Case Is < -1
                    k7 = (h * a).ToString & moji
                Case -1
                    k7 = "-" & moji
                Case 1
                    k7 = moji
                Case Is > 1
                    k7 = (h * a).ToString & moji

            End Select

            If h * b < 0 Then

                k8 = (h * b).ToString
            Else
                k8 = "+" & (h * b).ToString
            End If

            Select Case f * c
                Case Is < -1
                    k9 = (f * c).ToString & moji
                Case -1
                    k9 = "-" & moji
                Case 1
                    k9 = "+" & moji

                Case Is > 1
                    k9 = "+" & (f * c).ToString & moji

            End Select


            If f * e < 0 Then
                k0 = (f * e).ToString
            Else
                k0 = "+" & (f * e).ToString
            End If

            ' The letter coefficient is a*h + c*f; when it is 0 the letter part stays empty.
            d = a * h + c * f

            Select Case d

                Case Is < -1
                    mkota(n) = d.ToString & moji
                Case -1
                    mkota(n) = "-" & moji
                Case 0
                    mkota(n) = ""
                Case 1
                    mkota(n) = moji
                Case Is > 1
                    mkota(n) = d.ToString & moji
            End Select

            ' The constant b*h + e*f is appended, giving 5x-6 for the example. It is written
            ' without '+' when it stands alone, and the answer is "0" when both parts vanish.
            d = b * h + e * f

            Select Case d

                Case Is < 0
                    mkota(n) = mkota(n) + d.ToString
                Case Is = 0
                    If mkota(n) = "" Then
                        mkota(n) = "0"
                    Else
                        mkota(n) = mkota(n)
                    End If

                Case Is > 0
                    If mkota(n) = "" Then
                        mkota(n) = d.ToString
                    Else
                        mkota(n) = mkota(n) + "+" & d.ToString
                    End If
            End Select

            stkota(n) = k7 & k8 & k9 & k0

            ' k7 and k9 are rebuilt as bare signed numbers so the second working line groups the
            ' letter coefficients, e.g. (6-1)x-2-4.
            k7 = (h * a).ToString

            If c * f < 0 Then

                k9 = (f * c).ToString
            Else
                k9 = "+" & (f * c).ToString
            End If

            stkota(n + 10) = "(" & k7 & k9 & ")" & moji & k8 & k0

            ' The third working line is the collected answer.
            stkota(n + 20) = mkota(n)

            n = n + 1
            If n > 10 Then Exit Do
        Loop

        Gyou2(0, 0, monst(0), 15)


        ' Problems are drawn one per 55-pixel row below the heading, with the answer added when
        ' RadioButton5 is checked.
        For k As Integer = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (k - 1) + 55, "(" & k.ToString & ") " & monst(k) & "=" & mkota(k), 20)
            Else
                Gyou2(0, 55 * (k - 1) + 55, "(" & k.ToString & ") " & monst(k), 20)
            End If
        Next

        PictureBox1.Image = img

    End Sub
End Class
