' Builds a sheet of ten division exercises in which a signed letter term is divided by a number.
' It fills the shared arrays monst (question text), mkota (final answer) and stkota (working
' steps, in slots i, i+10 and i+20 for question i), then draws the sheet. Questions 1–3 divide by
' an integer, 4–6 by a one-place decimal and 7–10 by a fraction. Every answer is reduced by moving
' the sign to the numerator and then dividing by a common divisor found by a brute-force loop.
' Fractions are written as #numerator/denominator#, and answers are drawn only when RadioButton5
' is checked.
Partial Public Class Form31
    Public Sub Mon9()
        syoki()
        miti(1) = 1
        ' Clears the 600 by 610 drawing area so the title and ten rows never overlap an earlier
        ' sheet.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の計算をしなさい。"

        Dim hensu1 As String
        Dim hensu2 As String
        Dim onaji As String
        hensu1 = ""
        hensu2 = ""
        onaji = ""
        Dim bunsu2 As String

        Dim taiou As String = ""
        For i = 1 To 10
            Dim a1 As Integer
            Dim b1 As Integer
            Dim c1 As Integer
            Dim ak As Integer
            Dim bk As Integer
            Dim ck As Integer

            Dim e As Integer
            ' rnd.Next(0, 10) gives 0–9, so "x" is chosen six times in ten and each other letter
            ' form once in ten.
            e = rnd.Next(0, 10)
            Select Case e
                Case 0 To 5
                    taiou = "x"
                Case 6
                    taiou = "a"
                Case 7
                    taiou = "b"
                Case 8
                    taiou = "xy"
                Case 9
                    taiou = "x^"
            End Select

            Select Case i
                Case 1 To 3
                    ' The coefficient is 1–9 with a random sign and is never zero, so no answer
                    ' below can be zero.
                    a1 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then a1 = -1 * a1 Else a1 = a1


                    ' Negative coefficients are bracketed so the dividend reads like (-3x), and
                    ' coefficients of ±1 drop the digit, as in (-x) or x.
                    Select Case a1
                        Case Is < -1
                            hensu1 = "(" & a1.ToString & taiou & ")"
                        Case -1
                            hensu1 = "(-" & taiou & ")"
                        Case 1
                            hensu1 = taiou
                        Case Is > 1
                            hensu1 = a1.ToString & taiou
                    End Select

                    b1 = rnd.Next(1, 10)

                    If rnd.Next(0, 2) < 1 Then b1 = -1 * b1 Else b1 = b1
                    ' A divisor of +1 is turned into -1, so b1 is one of -9..-1 or 2..9 and a "÷1"
                    ' question never appears.
                    If b1 = 1 Then b1 = -1

                    If b1 < 0 Then
                        hensu2 = "(" & b1.ToString & ")"
                    Else
                        hensu2 = b1.ToString
                    End If

                    monst(i) = hensu1 & "÷" & hensu2

                    ak = a1
                    bk = b1

                    ' Moving the sign onto the numerator keeps the denominator positive, which the
                    ' reduction and the "-#a/b#" form below rely on.
                    If bk < 0 Then
                        ak = -1 * ak
                        bk = -1 * bk

                    End If

                    ck = 1
                    ' Keeps the largest m up to 10 that divides both, which is their greatest
                    ' common divisor since |bk| ≤ 9. VB's Mod gives 0 for negative multiples (-6
                    ' Mod 2 = 0), so a negative ak still reduces. Example a1=6, b1=-4: ak=-6,
                    ' bk=4, ck=2, giving -3/2 and mkota "-#3/2#x".
                    For m = 1 To 10
                        If ak Mod m = 0 And bk Mod m = 0 Then ck = m
                    Next
                    ' The division is exact because ck divides both values, so CInt never rounds
                    ' here.
                    ak = CInt(ak / ck)
                    bk = CInt(bk / ck)

                    ' A reduced denominator of 1 gives a whole coefficient, written without a
                    ' digit when it is ±1. Otherwise the sign goes in front of the fraction and
                    ' the letter after it.
                    If bk = 1 Then
                        Select Case ak
                            Case Is < -1
                                mkota(i) = ak.ToString & taiou
                            Case -1
                                mkota(i) = "-" & taiou
                            Case 0
                                mkota(i) = "0"
                            Case 1
                                mkota(i) = taiou
                            Case Is > 1
                                mkota(i) = ak.ToString & taiou
                        End Select
                    Else

                        If ak < 0 Then onaji = "-" Else onaji = ""
                        mkota(i) = onaji & "#" & Math.Abs(ak).ToString & "/" & bk.ToString & "#" & taiou
                        If ak = 0 Then mkota(i) = "0"
                    End If

                    ' The divisor's sign goes into the numerator, as in the answer.
                    If a1 * Math.Sign(b1) = 1 Then
                        stkota(i) = "#" & taiou & "/" & Math.Abs(b1).ToString & "#"
                    Else
                        stkota(i) = "#" & (a1 * Math.Sign(b1)).ToString & taiou & "/" & Math.Abs(b1).ToString & "#"
                    End If

                    ' Slot i+10 holds the answer and slot i+20 stays empty. When the divisor is
                    ' -1, the first step already equals the answer, so the second step is cleared.
                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""
                    If b1 = 1 Or b1 = -1 Then
                        stkota(i) = mkota(i)
                        stkota(i + 10) = ""
                    End If
                Case 4 To 6
                        a1 = rnd.Next(1, 10)
                        If rnd.Next(0, 2) < 1 Then a1 = -1 * a1 Else a1 = a1
                    Select Case a1
                        Case Is < -1
                            hensu1 = "(" & a1.ToString & taiou & ")"
                        Case -1
                            hensu1 = "(-" & taiou & ")"
                        Case 1
                            hensu1 = taiou
                        Case Is > 1
                            hensu1 = a1.ToString & taiou
                    End Select
                    ' The digit is 1–8 and is shown as tenths, so the divisor is ±0.1..±0.8, with
                    ' +0.1 turned into -0.1 as above.
                    b1 = rnd.Next(1, 9)


                    If rnd.Next(0, 2) < 1 Then b1 = -1 * b1 Else b1 = b1
                    If b1 = 1 Then b1 = -1

                    If b1 < 0 Then
                        hensu2 = "(" & (b1 / 10).ToString & ")"
                    Else
                        hensu2 = (b1 / 10).ToString
                    End If

                    monst(i) = hensu1 & "÷" & hensu2


                    ' Dividing by b1/10 is multiplying by 10/b1, so the answer is a1*10/b1.
                    ' Example a1=3, b1=-4 (shown as -0.4): after the sign move ak=-30 and bk=4,
                    ' ck=2, and the answer is "-#15/2#x".
                    ak = a1 * 10
                    bk = b1

                    If bk < 0 Then
                        ak = -1 * ak
                        bk = -1 * bk
                    End If

                    ck = 1
                    ' A limit of 100 covers |ak| up to 90, but the common divisor can never exceed
                    ' bk, which is at most 8.
                    For m = 1 To 100
                        If ak Mod m = 0 And bk Mod m = 0 Then ck = m
                    Next
                    ak = CInt(ak / ck)
                    bk = CInt(bk / ck)

                    If bk = 1 Then
                        Select Case ak
                            Case Is < -1
                                mkota(i) = ak.ToString & taiou
                            Case -1
                                mkota(i) = "-" & taiou
                            Case 0
                                mkota(i) = "0"
                            Case 1
                                mkota(i) = taiou
                            Case Is > 1
                                mkota(i) = ak.ToString & taiou
                        End Select
                    Else
                        If ak < 0 Then onaji = "-" Else onaji = ""
                        mkota(i) = onaji & "#" & Math.Abs(ak).ToString & "/" & bk.ToString & "#" & taiou
                        If ak = 0 Then mkota(i) = "0"
                    End If


                    ' The first step rewrites the division as multiplication by 10/|b1|, in the
                    ' same Í…Ì form the fraction questions use for negative values.
                    If b1 < 0 Then
                        stkota(i) = hensu1 & "×Í-#10/" & Math.Abs(b1).ToString & "#Ì"
                    Else
                        stkota(i) = hensu1 & "×#10/" & b1.ToString & "#"
                    End If

                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""
                    If b1 = 1 Then
                        stkota(i) = hensu1 & "×10"
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""
                    End If
                    ' A divisor of -0.1 gives the step ×(-10) directly instead of a fraction.
                    If b1 = -1 Then
                        stkota(i) = hensu1 & "×(-10)"
                        stkota(i + 10) = mkota(i)
                        stkota(i + 20) = ""
                    End If
                Case 7 To 10
                    a1 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then a1 = -1 * a1 Else a1 = a1

                    Select Case a1
                        Case Is < -1
                            hensu1 = "(" & a1.ToString & taiou & ")"
                        Case -1
                            hensu1 = "(-" & taiou & ")"
                        Case 1
                            hensu1 = taiou
                        Case Is > 1
                            hensu1 = a1.ToString & taiou
                    End Select

                    ' Draws a numerator b1 (±1..9) and a denominator c1 (1..9), reduces them, and
                    ' retries while the reduced denominator is 1. The divisor is therefore always
                    ' a fraction such as -3/2, never a whole number in disguise like 4/2.
                    Do
                        b1 = rnd.Next(1, 10)

                        If rnd.Next(0, 2) < 1 Then b1 = -1 * b1 Else b1 = b1
                        c1 = rnd.Next(1, 10)

                        ak = b1
                        bk = c1
                        ck = 1
                        For m = 1 To 20
                            If ak Mod m = 0 And bk Mod m = 0 Then ck = m
                        Next
                        ak = CInt(ak / ck)
                        bk = CInt(bk / ck)
                    Loop While bk = 1

                    ' From here b1/c1 is the divisor in lowest terms, with c1 positive.
                    b1 = ak
                    c1 = bk

                    If bk = 1 Then

                        If ak < 0 Then
                            hensu2 = "(" & ak.ToString & ")"
                            bunsu2 = "Í-#1/" & Math.Abs(ak).ToString & "#"
                        Else
                            hensu2 = ak.ToString
                            bunsu2 = "#1/" & Math.Abs(ak).ToString & "#"
                        End If
                    Else

                        ' hensu2 shows the divisor and bunsu2 its reciprocal, which is used in the
                        ' multiplication step. The sign stays in front of both.
                        If ak < 0 Then
                            onaji = "-"
                            hensu2 = "Í" & onaji & "#" & Math.Abs(ak).ToString & "/" & bk.ToString & "#Ì"
                            bunsu2 = "Í" & onaji & "#" & bk.ToString & "/" & Math.Abs(ak).ToString & "#Ì"
                        Else
                            hensu2 = "#" & Math.Abs(ak).ToString & "/" & bk.ToString & "#"
                            bunsu2 = "#" & bk.ToString & "/" & Math.Abs(ak).ToString & "#"
                        End If
                    End If


                    ' A numerator of ±1 makes the reciprocal a whole number, so 1/3 becomes 3 and
                    ' -1/3 becomes (-3).
                    If ak = 1 Then
                        bunsu2 = bk.ToString
                    End If

                    If ak = -1 Then
                        bunsu2 = "(-" & bk.ToString & ")"
                    End If

                    stkota(i) = hensu1 & "×" & bunsu2
                    monst(i) = hensu1 & "÷" & hensu2

                    ' a1 ÷ (b1/c1) = a1*c1/b1. Example a1=2 with divisor -3/2: ak=4 and bk=-3,
                    ' which becomes -4/3 after the sign move. That is already reduced, so the
                    ' answer is "-#4/3#x".
                    ak = a1 * c1
                    bk = b1


                    If bk < 0 Then
                        ak = -1 * ak
                        bk = -1 * bk
                    End If

                    ck = 1
                    For m = 1 To 100
                        If ak Mod m = 0 And bk Mod m = 0 Then ck = m
                    Next
                    ak = CInt(ak / ck)
                    bk = CInt(bk / ck)

                    If bk = 1 Then
                        Select Case ak
                            Case Is < -1
                                mkota(i) = ak.ToString & taiou
                            Case -1
                                mkota(i) = "-" & taiou
                            Case 0
                                mkota(i) = "0"
                            Case 1
                                mkota(i) = taiou
                            Case Is > 0
                                mkota(i) = ak.ToString & taiou
                        End Select
                    Else
                        If ak < 0 Then onaji = "-" Else onaji = ""
                        mkota(i) = onaji & "#" & Math.Abs(ak).ToString & "/" & bk.ToString & "#" & taiou
                        If ak = 0 Then mkota(i) = "0"
                    End If

                    ' Fraction questions keep their multiplication step in slot i, the answer in
                    ' slot i+10 and an empty slot i+20.
                    stkota(i + 10) = mkota(i)
                    stkota(i + 20) = ""

            End Select
        Next


        ' The title goes at the top, and each question row sits 55 pixels lower than the last.
        ' Rows run from 55 to 550, inside the 610-pixel height cleared above.
        Gyou2(0, 0, monst(0), 15)

        For i = 1 To 10

            ' With RadioButton5 checked the answer is appended after "="; otherwise only the
            ' question is drawn.
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i) & "=" & mkota(i), 15)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" & i.ToString & ") " & monst(i), 15)
            End If

        Next
        ' img is handed to the picture box only after the title and all ten rows have been drawn.
        PictureBox1.Image = img
    End Sub
End Class
