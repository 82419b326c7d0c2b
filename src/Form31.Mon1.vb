' Builds a sheet of ten random division problems made of signed whole numbers and fractions, and
' draws it in PictureBox1. Mon1 first calls syoki and clears the drawing area. It then fills
' monst, mkota and stkota for items 1 to 10 and renders the rows through Gyou2. Items 1 to 6
' divide a whole number by a fraction or a fraction by a whole number, and items 7 to 10 divide
' one fraction by another. Each result is reduced by the same search for the largest common
' divisor from 1 to 10.
Partial Public Class Form31
    ''' <summary>
    ''' Button12 stays visible only while RadioButton6 is checked, and Mon1 calls this first so that
    ''' each new sheet sets it again.
    ''' </summary>
    Sub syoki()
        Button12.Hide()
        If RadioButton6.Checked = True Then
            Button12.Show()
        End If
    End Sub

    Sub Mon1()
        syoki()
        '選ばれた数字を仮に格納する場所
        Dim num1 As Integer
        Dim num2 As Integer
        Dim num3 As Integer
        Dim num4 As Integer
        Dim num5 As Integer
        Dim num6 As Integer
        Dim num7 As Integer
        Dim hugo1 As Integer
        Dim hugo2 As Integer

        Dim bun1 As String = ""
        Dim bun2 As String = ""
        Dim sin1 As String = ""
        Dim sin2 As String = ""
        miti(1) = 1
        ' Paints the 600 by 610 area white so that the previous sheet is cleared before the new
        ' rows are drawn.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        bun1 = ""
        bun2 = ""
        monst(0) = "次の計算をしなさい。"

        ' Each pass picks two independent signs, each with an even chance, because rnd.Next(0, 2)
        ' returns only 0 or 1.
        For i = 1 To 10
            If rnd.Next(0, 2) < 1 Then
                hugo1 = -1
                sin1 = "-"
            Else
                hugo1 = 1
                sin1 = "+"
            End If
            If rnd.Next(0, 2) < 1 Then
                hugo2 = -1
                sin2 = "-"
            Else
                hugo2 = 1
                sin2 = "+"
            End If
            Select Case i

                Case 1 To 6
                    ' About half of items 1 to 6 take this branch, which divides a whole number by
                    ' a fraction.
                    If rnd.Next(0, 2) < 1 Then
                        ' rnd.Next(1, 11) yields 1 to 10, so no operand is ever zero.
                        num1 = rnd.Next(1, 11)
                        bun1 = "(" & sin1 & num1.ToString & ")"
                        ' Reduces num2/num4 by the largest gyo that divides both, then rerolls
                        ' while the denominator is 1 so that the divisor stays a real fraction.
                        ' For example, 4/2 becomes 2/1 and is rerolled, while 6/4 becomes 3/2 and
                        ' is kept. Because both values are at most 10, this divisor is their full
                        ' greatest common divisor, and the division by num7 is exact.
                        Do
                            num2 = rnd.Next(1, 11)
                            num4 = rnd.Next(1, 11)
                            num5 = num2
                            num6 = num4
                            num7 = 1
                            For gyo = 1 To 10
                                If num5 Mod gyo = 0 And num6 Mod gyo = 0 Then
                                    num7 = gyo
                                End If
                            Next
                            num2 = num5 / num7
                            num4 = num6 / num7
                        Loop Until num4 <> 1
                        bun2 = "Í" & sin2 & "#" & num2.ToString & "/" & num4.ToString & "#Ì"
                        monst(i) = bun1 & "÷" & bun2

                        ' Dividing by num2/num4 is the same as multiplying by num4/num2, giving
                        ' num1×num4 over num2. For example, 3 ÷ 2/5 gives 15/2. Since num2 is at
                        ' most 10, one pass finds the full common divisor.
                        num5 = num1 * num4
                        num6 = num2
                        num7 = 1
                        For gyo = 1 To 10
                            If num5 Mod gyo = 0 And num6 Mod gyo = 0 Then
                                num7 = gyo
                            End If
                        Next
                        num5 = num5 / num7
                        num6 = num6 / num7

                        ' The product is -1 only when exactly one operand is negative, so the
                        ' answer gets a minus sign. When both signs match, the answer is written
                        ' without a sign.
                        If hugo1 * hugo2 = -1 Then
                            ' When the reduced denominator is 1, the answer is written as a whole
                            ' number.
                            If num6 = 1 Then
                                mkota(i) = "-" & num5.ToString
                            Else
                                mkota(i) = "-#" & num5.ToString & "/" & num6.ToString & "#"
                            End If
                            ' stkota(i) rewrites the problem as multiplication by the reciprocal,
                            ' stkota(i+10) moves the sign out and shows the unevaluated product,
                            ' and stkota(i+20) repeats the answer. When num2 is 1, the reciprocal
                            ' num4/1 is written as a whole number.
                            If num2 = 1 Then
                                stkota(i) = bun1 & "×(" & sin2 & num4.ToString & ")"
                                stkota(i + 10) = "-(" & num1.ToString & "×" & num4.ToString & ")"
                            Else
                                stkota(i) = bun1 & "×Í" & sin2 & "#" & num4.ToString & "/" & num2.ToString & "#Ì"
                                stkota(i + 10) = "-Í#" & num1.ToString & "× " & num4.ToString & "/" & num2.ToString & "#Ì"
                            End If

                            stkota(i + 20) = mkota(i)
                        Else
                            If num6 = 1 Then
                                mkota(i) = num5.ToString
                            Else
                                mkota(i) = "#" & num5.ToString & "/" & num6.ToString & "#"
                            End If
                            If num2 = 1 Then
                                stkota(i) = bun1 & "×(" & sin2 & num4.ToString & ")"
                                stkota(i + 10) = "+(" & num1.ToString & "× " & num4.ToString & ")"
                            Else
                                stkota(i) = bun1 & "×Í" & sin2 & "#" & num4.ToString & "/" & num2.ToString & "#Ì"
                                stkota(i + 10) = "+Í#" & num1.ToString & "× " & num4.ToString & "/" & num2.ToString & "#Ì"
                            End If
                            stkota(i + 20) = mkota(i)
                        End If


                    Else
                        ' The other half of items 1 to 6 divide a fraction by a whole number.
                        num1 = rnd.Next(1, 11)
                        bun1 = "(" & sin1 & num1.ToString & ")"
                        Do
                            num2 = rnd.Next(1, 11)
                            num4 = rnd.Next(1, 11)
                            num5 = num2
                            num6 = num4
                            num7 = 1
                            For gyo = 1 To 10
                                If num5 Mod gyo = 0 And num6 Mod gyo = 0 Then
                                    num7 = gyo
                                End If
                            Next
                            num2 = num5 / num7
                            num4 = num6 / num7
                        Loop Until num4 <> 1
                        bun2 = "Í" & sin2 & "#" & num2.ToString & "/" & num4.ToString & "#Ì"
                        monst(i) = bun2 & "÷" & bun1
                        ' Dividing num2/num4 by num1 multiplies the denominator. For example, 3/4
                        ' ÷ 6 becomes 3/24, and the loop finds 3, giving 1/8. num5 is at most 10
                        ' here, so the second pass finds only 1 and leaves the values unchanged.
                        num5 = num2
                        num6 = num4 * num1
                        num7 = 1
                        For gyo = 1 To 10
                            If num5 Mod gyo = 0 And num6 Mod gyo = 0 Then
                                num7 = gyo
                            End If
                        Next
                        num5 = num5 / num7
                        num6 = num6 / num7
                        num7 = 1
                        For gyo = 1 To 10
                            If num5 Mod gyo = 0 And num6 Mod gyo = 0 Then
                                num7 = gyo
                            End If
                        Next
                        num5 = num5 / num7
                        num6 = num6 / num7

                        If hugo1 * hugo2 = -1 Then
                            If num6 = 1 Then
                                mkota(i) = "-" & num5.ToString
                            Else
                                mkota(i) = "-#" & num5.ToString & "/" & num6.ToString & "#"
                            End If
                            ' The whole number num1 appears in the multiplication step as its
                            ' reciprocal 1/num1, keeping its own sign sin1.
                            stkota(i) = "Í" & sin2 & "#" & num2.ToString & "/" & num4.ToString & "#Ì" & "×Í" & sin1 & "#1/" & num1.ToString & "#Ì"
                            stkota(i + 10) = "-Í#" & num2.ToString & "/" & num4.ToString & "× " & num1.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        Else
                            If num6 = 1 Then
                                mkota(i) = num5.ToString
                            Else
                                mkota(i) = "#" & num5.ToString & "/" & num6.ToString & "#"
                            End If
                            stkota(i) = "Í" & sin2 & "#" & num2.ToString & "/" & num4.ToString & "#Ì" & "×Í" & sin1 & "#1/" & num1.ToString & "#Ì"
                            stkota(i + 10) = "+Í#" & num2.ToString & "/" & num4.ToString & "× " & num1.ToString & "#Ì"
                            stkota(i + 20) = mkota(i)
                        End If
                    End If
                ' Items 7 to 10 use two fractions, and each one is rerolled until its reduced
                ' denominator is not 1.
                Case 7 To 10
                    Do
                        num1 = rnd.Next(1, 11)
                        num3 = rnd.Next(1, 11)
                        num5 = num1
                        num6 = num3
                        num7 = 1
                        For gyo = 1 To 10
                            If num5 Mod gyo = 0 And num6 Mod gyo = 0 Then
                                num7 = gyo
                            End If
                        Next
                        num1 = num5 / num7
                        num3 = num6 / num7
                    Loop Until num3 <> 1
                    bun1 = "Í" & sin1 & "#" & num1.ToString & "/" & num3.ToString & "#Ì"
                    Do
                        num2 = rnd.Next(1, 11)
                        num4 = rnd.Next(1, 11)
                        num5 = num2
                        num6 = num4
                        num7 = 1
                        For gyo = 1 To 10
                            If num5 Mod gyo = 0 And num6 Mod gyo = 0 Then
                                num7 = gyo
                            End If
                        Next
                        num2 = num5 / num7
                        num4 = num6 / num7
                    Loop Until num4 <> 1
                    bun2 = "Í" & sin2 & "#" & num2.ToString & "/" & num4.ToString & "#Ì"
                    monst(i) = bun1 & "÷" & bun2

                    ' The quotient is num1×num4 over num3×num2, and each product can reach 100, so
                    ' one search over divisors up to 10 may leave a common factor. For example,
                    ' 3/5 ÷ 3/5 gives 15/15: the first pass divides by 5 to get 3/3, and the
                    ' second divides by 3 to get 1/1.
                    num5 = num1 * num4
                    num6 = num2 * num3
                    num7 = 1
                    For gyo = 1 To 10
                        If num5 Mod gyo = 0 And num6 Mod gyo = 0 Then
                            num7 = gyo
                        End If
                    Next
                    num5 = num5 / num7
                    num6 = num6 / num7
                    num7 = 1
                    For gyo = 1 To 10
                        If num5 Mod gyo = 0 And num6 Mod gyo = 0 Then
                            num7 = gyo
                        End If
                    Next
                    num5 = num5 / num7
                    num6 = num6 / num7
                    If hugo1 * hugo2 = -1 Then
                        If num6 = 1 Then
                            mkota(i) = "-" & num5.ToString
                        Else
                            mkota(i) = "-#" & num5.ToString & "/" & num6.ToString & "#"
                        End If
                        ' The steps follow the same pattern as the other items: multiplication by
                        ' the reciprocal, then the sign and the product, then the answer.
                        stkota(i) = "Í" & sin1 & "#" & num1.ToString & "/" & num3.ToString & "#Ì" & "×Í" & sin2 & "#" & num4.ToString & "/" & num2.ToString & "#Ì"

                        stkota(i + 10) = "-Í#" & num1.ToString & "× " & num4.ToString & "/" & num3.ToString & "× " & num2.ToString & "#Ì"
                        stkota(i + 20) = mkota(i)
                    Else
                        If num6 = 1 Then
                            mkota(i) = num5.ToString
                        Else
                            mkota(i) = "#" & num5.ToString & "/" & num6.ToString & "#"
                        End If
                        stkota(i) = "Í" & sin1 & "#" & num1.ToString & "/" & num3.ToString & "#Ì" & "×Í" & sin2 & "#" & num4.ToString & "/" & num2.ToString & "#Ì"
                        stkota(i + 10) = "+Í#" & num1.ToString & "× " & num4.ToString & "/" & num3.ToString & "× " & num2.ToString & "#Ì"
                        stkota(i + 20) = mkota(i)
                    End If

            End Select
        Next
        ' The instruction is drawn at y = 0, and problem n is drawn at y = 55 × n, so the rows are
        ' 55 pixels apart.
        Gyou2(0, 0, monst(0), 15)
        For gyou = 1 To 10
            ' When RadioButton5 is checked, each row also shows "=" and the answer from mkota;
            ' otherwise it shows only the question.
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (gyou - 1) + 55, "(" & gyou.ToString & ") " & monst(gyou) & "=" & mkota(gyou), 15)
            Else
                Gyou2(0, 55 * (gyou - 1) + 55, "(" & gyou.ToString & ") " & monst(gyou), 15)
            End If

        Next
        ' This assignment comes last, after every row has been drawn, so PictureBox1 shows the
        ' finished sheet.
        PictureBox1.Image = img

    End Sub

End Class
