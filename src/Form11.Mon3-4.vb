' Builds and draws two worksheets of ten problems each: Mon3 makes addition and subtraction
' problems over whole numbers, one-decimal numbers and fractions, and mon4 makes additions of
' signed integers. Each method first calls syoki, sets miti(1) to 1 and paints the drawing area
' white. It then fills shared arrays indexed by problem number: monst(i) holds the problem text,
' mkota(i) the final answer, and stkota(i), stkota(i + 10) and stkota(i + 20) up to three working
' steps, where an empty string marks an unused slot and the last used slot equals the answer.
' monst(0) is the instruction line, and fractions appear in all of these strings as
' numerator/denominator between # marks. Finally each method draws the instruction and ten rows
' with Gyou2 and assigns img to PictureBox1.
Partial Public Class Form11
    '足し算と引き算
    Sub Mon3()

        syoki()
        miti(1) = 1
        ' Covers the 600 by 610 area of g so text from an earlier worksheet does not show through
        ' the new rows.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        ' sv1 and sv2 hold drawn operands or numerators, cm and cm2 denominators, a and b a
        ' working numerator and denominator during reduction, n1/k1 and n2/k2 reduced fractions,
        ' and s the common denominator from Smallbai.
        Dim sv1, sv2, gcd, a, b, s, k1, k2, n1, n2, cm, cm2 As Integer

        monst(0) = "次の計算をしなさい。"

        '問題1
        sv1 = rnd.Next(0, 21)
        sv2 = rnd.Next(0, 21)
        ' Random.Next excludes its upper bound, so both operands are 0 to 20; the answer is the
        ' only step, so the other two step slots are emptied.
        monst(1) = sv1.ToString + "+" + sv2.ToString
        mkota(1) = (sv1 + sv2).ToString
        stkota(1) = mkota(1)
        stkota(11) = ""
        stkota(21) = ""

        '問題2
        Do
            sv1 = rnd.Next(0, 21)
            sv2 = rnd.Next(0, 21)
        Loop While sv1 < sv2 'Trueで繰り返し
        ' The loop above redraws until sv1 >= sv2, so the difference is 0 or more.
        monst(2) = sv1.ToString + "-" + sv2.ToString
        mkota(2) = (sv1 - sv2).ToString
        stkota(2) = mkota(2)
        stkota(12) = ""
        stkota(22) = ""

        '問題3
        sv1 = rnd.Next(0, 101)
        sv2 = rnd.Next(0, 101)
        ' Operands are tenths: "/" gives a Double, so 35 prints as "3.5" and 40 as "4"; the answer
        ' adds the integer tenths first and divides once, so 35 + 47 gives "8.2".
        monst(3) = (sv1 / 10).ToString + "+" + (sv2 / 10).ToString
        mkota(3) = ((sv1 + sv2) / 10).ToString
        stkota(3) = mkota(3)
        stkota(13) = ""
        stkota(23) = ""

        '問題4
        Do
            sv1 = rnd.Next(0, 101)
            sv2 = rnd.Next(0, 101)
        Loop While sv1 < sv2 'Trueで繰り返し
        ' Same as problem 3, with operands ordered so the difference is not negative.
        monst(4) = (sv1 / 10).ToString + "-" + (sv2 / 10).ToString
        mkota(4) = ((sv1 - sv2) / 10).ToString
        stkota(4) = mkota(4)
        stkota(14) = ""
        stkota(24) = ""

        '問題5～6
        For m = 5 To 6
            ' rnd.Next(0, 2) is 0 or 1, so problems 5 and 6 each independently become addition or
            ' subtraction with equal chance.
            If rnd.Next(0, 2) < 1 Then
                '分母が等しい分数の足し算
                cm = rnd.Next(2, 17) '分母が等しくなるように
                ' Numerators run 2 to 16 and may exceed cm, so fractions can be improper;
                ' multiples of cm are redrawn so a fraction never reduces to a whole number.
                Do
                    Do
                        sv1 = rnd.Next(2, 17)
                    Loop While sv1 Mod cm = 0 '全く同じ数がでないように
                    a = sv1
                    b = cm
                    ' Trial division keeps the last i from 1 to 16 that divides both, which is the
                    ' greatest common divisor because b is at most 16; for 4/6 the last match is
                    ' 2, giving 2/3.
                    gcd = 1
                    For i = 1 To 16
                        If a Mod i = 0 And b Mod i = 0 Then gcd = i
                    Next
                    ' "/" returns a Double; assigning it to Integer is exact here because gcd
                    ' divides both values.
                    n1 = a / gcd
                    k1 = b / gcd
                Loop While k1 = 1 '整数の時に繰り返し
                ' The second fraction starts over the same cm, but after reduction k1 and k2 can
                ' differ: 4/6 and 5/6 appear as 2/3 and 5/6.
                Do
                    sv2 = rnd.Next(2, 17)
                Loop While sv2 Mod cm = 0 '全く同じ数がでないように
                a = sv2
                b = cm
                gcd = 1
                For i = 1 To 16
                    If a Mod i = 0 And b Mod i = 0 Then gcd = i
                Next
                n2 = a / gcd
                k2 = b / gcd
                s = Smallbai(k1, k2) '変数の最小公倍数
                ' Problem text such as "#2/3#+#5/6#"; each fraction is wrapped in # marks.
                monst(m) = "#" + n1.ToString + "/" + k1.ToString + "#+#" + n2.ToString + "/" + k2.ToString + "#"

                'ここから答
                a = sv1 + sv2
                ' The answer reduces (sv1 + sv2)/cm; a trial up to 16 is enough because b = cm is
                ' at most 16.
                b = cm
                gcd = 1
                For i = 1 To 16
                    If a Mod i = 0 And b Mod i = 0 Then gcd = i
                Next
                a = a / gcd
                b = b / gcd
                ' Example with s = 2: 1/2 + 3/2 gives steps "#1+3/2#" and "#4/2#", and since 8/4
                ' reduces to denominator 1 the answer is the whole number "2".
                If b = 1 Then '整数になった場合
                    mkota(m) = a.ToString
                    stkota(m) = "#" + (n1 * s / k1).ToString + "+" + (n2 * s / k2).ToString + "/" + s.ToString + "#"
                    stkota(m + 10) = "#" + ((n1 * s / k1) + (n2 * s / k2)).ToString + "/" + s.ToString + "#"
                    stkota(m + 20) = mkota(m)
                Else
                    mkota(m) = "#" + a.ToString + "/" + b.ToString + "#"
                    ' Example with s = 6: 2/3 + 5/6 gives steps "#4+5/6#" and "#9/6#", and the
                    ' answer 9/6 reduced by 3 is "#3/2#".
                    stkota(m) = "#" + (n1 * s / k1).ToString + "+" + (n2 * s / k2).ToString + "/" + s.ToString + "#"
                    stkota(m + 10) = "#" + ((n1 * s / k1) + (n2 * s / k2)).ToString + "/" + s.ToString + "#"
                    ' When the combined fraction is already in lowest terms it equals the answer,
                    ' so the third slot is left empty rather than repeating it.
                    If stkota(m + 10) <> mkota(m) Then
                        stkota(m + 20) = mkota(m)
                    Else
                        stkota(m + 20) = ""
                    End If
                End If
            Else
                '分母が等しい分数の引き算
                Do
                    ' All three numbers are redrawn together until sv1 > sv2, so the difference is
                    ' positive; the outer loop also redraws if the first fraction reduces to a
                    ' whole number.
                    Do
                        cm = rnd.Next(2, 17) '分母が等しくなるように
                        Do
                            sv1 = rnd.Next(2, 17)
                        Loop While sv1 Mod cm = 0 '全く同じ数がでないように
                        Do
                            sv2 = rnd.Next(2, 17)
                        Loop While sv2 Mod cm = 0 '全く同じ数がでないように
                    Loop While sv1 <= sv2 '引く数が等しい時繰り返し

                    a = sv1
                    b = cm
                    gcd = 1
                    For i = 1 To 16
                        If a Mod i = 0 And b Mod i = 0 Then gcd = i
                    Next
                    n1 = a / gcd
                    k1 = b / gcd
                Loop While k1 = 1 '整数の時に繰り返し

                a = sv2
                b = cm
                gcd = 1
                For i = 1 To 16
                    If a Mod i = 0 And b Mod i = 0 Then gcd = i
                Next
                n2 = a / gcd
                k2 = b / gcd

                monst(m) = "#" + n1.ToString + "/" + k1.ToString + "#-#" + n2.ToString + "/" + k2.ToString + "#"

                'ここから答
                a = sv1 - sv2
                ' a = sv1 - sv2 is positive by the ordering above, so the trial division sees only
                ' positive values.
                b = cm
                gcd = 1
                For i = 1 To 16
                    If a Mod i = 0 And b Mod i = 0 Then gcd = i
                Next
                a = a / gcd
                b = b / gcd

                s = Smallbai(k1, k2) '変数の最小公倍数
                ' Example: 7/3 - 4/3 reduces 3/3 to the whole number "1", and the third step
                ' repeats it.
                If b = 1 Then '整数になった場合
                    mkota(m) = a.ToString
                    stkota(m) = "#" + (n1 * s / k1).ToString + "-" + (n2 * s / k2).ToString + "/" + s.ToString + "#"
                    stkota(m + 10) = "#" + ((n1 * s / k1) - (n2 * s / k2)).ToString + "/" + s.ToString + "#"
                    stkota(m + 20) = mkota(m)
                Else
                    mkota(m) = "#" + a.ToString + "/" + b.ToString + "#"
                    stkota(m) = "#" + (n1 * s / k1).ToString + "-" + (n2 * s / k2).ToString + "/" + s.ToString + "#"
                    stkota(m + 10) = "#" + ((n1 * s / k1) - (n2 * s / k2)).ToString + "/" + s.ToString + "#"
                    ' As in the addition branch, an already reduced combined fraction leaves the
                    ' third slot empty.
                    If stkota(m + 10) <> mkota(m) Then
                        stkota(m + 20) = mkota(m)
                    Else
                        stkota(m + 20) = ""
                    End If
                End If
            End If
        Next


        '問題7
        'b>cの時足し算
        Do
            ' Keeps only proper fractions with denominators 2 to 10, then reduces them; the outer
            ' loop repeats while the reduced denominators are equal, so problem 7 always needs a
            ' common denominator.
            Do
                cm = rnd.Next(2, 11)
                sv1 = rnd.Next(2, 11)
            Loop Until sv1 Mod cm <> 0 And sv1 < cm  '分母が約分できず分子<分母の時
            a = sv1
            b = cm
            gcd = 1
            For i = 1 To 10
                If a Mod i = 0 And b Mod i = 0 Then gcd = i
            Next
            sv1 = a / gcd
            cm = b / gcd

            Do
                cm2 = rnd.Next(2, 11)
                sv2 = rnd.Next(2, 11)
            Loop Until sv2 Mod cm2 <> 0 And sv2 < cm2  '分母が約分できず分子<分母の時
            a = sv2
            b = cm2
            gcd = 1
            For i = 1 To 10
                If a Mod i = 0 And b Mod i = 0 Then gcd = i
            Next
            sv2 = a / gcd
            cm2 = b / gcd
        Loop While cm = cm2

        ' Cross-multiplied sum over the product of the denominators: 1/2 + 1/3 gives a = 5, b = 6.
        a = sv1 * cm2 + sv2 * cm
        b = cm * cm2
        ' Each pass tries divisors only up to 20, so this first pass may leave a common factor
        ' behind.
        gcd = 1
        For i = 1 To 20
            If a Mod i = 0 And b Mod i = 0 Then gcd = i
        Next
        a = a / gcd
        b = b / gcd

        ' The second pass removes any factor the first pass left: with a common factor of 24 the
        ' first pass divides by 12 and this pass by 2.
        gcd = 1
        For i = 1 To 20
            If a Mod i = 0 And b Mod i = 0 Then gcd = i
        Next
        a = a / gcd
        b = b / gcd

        monst(7) = "#" + sv1.ToString + "/" + cm.ToString + "#+#" + sv2.ToString + "/" + cm2.ToString + "#"
        s = Smallbai(cm, cm2) '変数の最小公倍数
        ' When s equals the product of the denominators, the steps use cm * cm2; otherwise they
        ' use s. Example: 1/4 + 1/6 with s = 12 gives "#3+2/12#" and "#5/12#", which equals the
        ' answer, so stkota(27) is empty.
        If s = cm * cm2 Then '分母が約分できない時
            If b = 1 Then '整数になった場合
                mkota(7) = a.ToString
                stkota(7) = "#" + (sv1 * cm2).ToString + "+" + (sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                stkota(17) = "#" + (sv1 * cm2 + sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                stkota(27) = mkota(7)
            Else
                mkota(7) = "#" + a.ToString + "/" + b.ToString + "#"
                stkota(7) = "#" + (sv1 * cm2).ToString + "+" + (sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                stkota(17) = "#" + (sv1 * cm2 + sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                ' An empty third slot means the combined fraction was already the reduced answer.
                If stkota(17) <> mkota(7) Then
                    stkota(27) = mkota(7)
                Else
                    stkota(27) = ""
                End If
            End If
        Else
            If b = 1 Then '整数になった場合
                mkota(7) = a.ToString
                stkota(7) = "#" + (sv1 * s / cm).ToString + "+" + (sv2 * s / cm2).ToString + "/" + s.ToString + "#"
                stkota(17) = "#" + ((sv1 * s / cm) + (sv2 * s / cm2)).ToString + "/" + s.ToString + "#"
                stkota(27) = mkota(7)
            Else
                mkota(7) = "#" + a.ToString + "/" + b.ToString + "#"
                stkota(7) = "#" + (sv1 * s / cm).ToString + "+" + (sv2 * s / cm2).ToString + "/" + s.ToString + "#"
                stkota(17) = "#" + ((sv1 * s / cm) + (sv2 * s / cm2)).ToString + "/" + s.ToString + "#"
                If stkota(17) <> mkota(7) Then
                    stkota(27) = mkota(7)
                Else
                    stkota(27) = ""
                End If
            End If
        End If

        '問題8
        'b>cの時引き算
        Do
            ' Draws two proper fractions with denominators up to 10 and repeats until the first is
            ' larger, compared as Doubles; the outer loop then rejects equal reduced denominators.
            Do
                Do
                    cm = rnd.Next(2, 11)
                    sv1 = rnd.Next(2, 11)
                Loop Until sv1 Mod cm <> 0 And sv1 < cm  '分母が約分できず分子<分母の時
                a = sv1
                b = cm
                gcd = 1
                For i = 1 To 16
                    If a Mod i = 0 And b Mod i = 0 Then gcd = i
                Next
                sv1 = a / gcd
                cm = b / gcd

                Do
                    cm2 = rnd.Next(2, 11)
                    sv2 = rnd.Next(2, 11)
                Loop Until sv2 Mod cm2 <> 0 And sv2 < cm2  '分母が約分できず分子<分母の時
                a = sv2
                b = cm2
                gcd = 1
                For i = 1 To 16
                    If a Mod i = 0 And b Mod i = 0 Then gcd = i
                Next
                sv2 = a / gcd
                cm2 = b / gcd
            Loop Until sv1 / cm > sv2 / cm2
        Loop While cm = cm2

        monst(8) = "#" + sv1.ToString + "/" + cm.ToString + "#-#" + sv2.ToString + "/" + cm2.ToString + "#"
        s = Smallbai(cm, cm2) '変数の最小公倍数

        ' a is positive because the first fraction was chosen larger.
        a = sv1 * cm2 - sv2 * cm
        b = cm * cm2
        gcd = 1
        For i = 1 To 20
            If a Mod i = 0 And b Mod i = 0 Then gcd = i
        Next
        a = a / gcd
        b = b / gcd

        gcd = 1
        For i = 1 To 20
            If a Mod i = 0 And b Mod i = 0 Then gcd = i
        Next
        a = a / gcd
        b = b / gcd

        ' Same step layout as problem 7, with "-" between the scaled numerators.
        If s = cm * cm2 Then '分母が約分できない時
            If b = 1 Then '整数になった場合
                mkota(8) = a.ToString
                stkota(8) = "#" + (sv1 * cm2).ToString + "-" + (sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                stkota(18) = "#" + (sv1 * cm2 - sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                stkota(28) = mkota(8)
            Else
                mkota(8) = "#" + a.ToString + "/" + b.ToString + "#"
                stkota(8) = "#" + (sv1 * cm2).ToString + "-" + (sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                stkota(18) = "#" + (sv1 * cm2 - sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                If stkota(18) <> mkota(8) Then
                    stkota(28) = mkota(8)
                Else
                    stkota(28) = ""
                End If
            End If
        Else
            If b = 1 Then '整数になった場合
                mkota(8) = a.ToString
                stkota(8) = "#" + (sv1 * s / cm).ToString + "-" + (sv2 * s / cm2).ToString + "/" + s.ToString + "#"
                stkota(18) = "#" + ((sv1 * s / cm) - (sv2 * s / cm2)).ToString + "/" + s.ToString + "#"
                stkota(28) = mkota(8)
            Else
                mkota(8) = "#" + a.ToString + "/" + b.ToString + "#"
                stkota(8) = "#" + (sv1 * s / cm).ToString + "-" + (sv2 * s / cm2).ToString + "/" + s.ToString + "#"
                stkota(18) = "#" + ((sv1 * s / cm) - (sv2 * s / cm2)).ToString + "/" + s.ToString + "#"
                If stkota(18) <> mkota(8) Then
                    stkota(28) = mkota(8)
                Else
                    stkota(28) = ""
                End If
            End If
        End If

        '問題9
        Do
            ' Requiring that neither number divides the other means the reduced fraction is never
            ' a whole number and never has numerator 1; fractions can be improper, such as 9/4.
            Do
                cm = rnd.Next(2, 17)
                sv1 = rnd.Next(2, 17)
            Loop Until sv1 Mod cm <> 0 And cm Mod sv1 <> 0
            a = sv1
            b = cm
            gcd = 1
            For i = 1 To 16
                If a Mod i = 0 And b Mod i = 0 Then gcd = i
            Next
            sv1 = a / gcd
            cm = b / gcd

            Do
                cm2 = rnd.Next(2, 17)
                sv2 = rnd.Next(2, 17)
            Loop Until sv2 Mod cm2 <> 0 And cm2 Mod sv2 <> 0
            a = sv2
            b = cm2
            gcd = 1
            For i = 1 To 16
                If a Mod i = 0 And b Mod i = 0 Then gcd = i
            Next
            sv2 = a / gcd
            cm2 = b / gcd

        Loop While cm2 = cm

        ' Reduced denominators here reach 16, so b can be as large as 16 * 15 = 240, which is why
        ' reduction runs two trial passes.
        monst(9) = "#" + sv1.ToString + "/" + cm.ToString + "#+#" + sv2.ToString + "/" + cm2.ToString + "#"
        s = Smallbai(cm, cm2) '変数の最小公倍数
        a = sv1 * cm2 + sv2 * cm
        b = cm * cm2
        gcd = 1
        For i = 1 To 20
            If a Mod i = 0 And b Mod i = 0 Then gcd = i
        Next
        a = a / gcd
        b = b / gcd

        gcd = 1
        For i = 1 To 20
            If a Mod i = 0 And b Mod i = 0 Then gcd = i
        Next
        a = a / gcd
        b = b / gcd

        ' Same branching as problem 7: product denominator when s equals cm * cm2, otherwise s.
        If s = cm * cm2 Then '分母が約分できない場合
            If b = 1 Then '整数になった場合
                mkota(9) = a.ToString
                stkota(9) = "#" + (sv1 * cm2).ToString + "+" + (sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                stkota(19) = "#" + (sv1 * cm2 + sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                stkota(29) = mkota(9)
            Else
                mkota(9) = "#" + a.ToString + "/" + b.ToString + "#"
                stkota(9) = "#" + (sv1 * cm2).ToString + "+" + (sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                stkota(19) = "#" + (sv1 * cm2 + sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                If stkota(19) <> mkota(9) Then
                    stkota(29) = mkota(9)
                Else
                    stkota(29) = ""
                End If
            End If
        Else
            If b = 1 Then '整数になった場合
                mkota(9) = a.ToString
                stkota(9) = "#" + (sv1 * s / cm).ToString + "+" + (sv2 * s / cm2).ToString + "/" + s.ToString + "#"
                stkota(19) = "#" + ((sv1 * s / cm) + (sv2 * s / cm2)).ToString + "/" + s.ToString + "#"
                stkota(29) = mkota(9)
            Else
                mkota(9) = "#" + a.ToString + "/" + b.ToString + "#"
                stkota(9) = "#" + (sv1 * s / cm).ToString + "+" + (sv2 * s / cm2).ToString + "/" + s.ToString + "#"
                stkota(19) = "#" + ((sv1 * s / cm) + (sv2 * s / cm2)).ToString + "/" + s.ToString + "#"
                If stkota(19) <> mkota(9) Then
                    stkota(29) = mkota(9)
                Else
                    stkota(29) = ""
                End If
            End If
        End If

        '問題10
        Do
            Do
                ' cm and cm2 are drawn separately, and numerators that are multiples of their own
                ' denominator are redrawn. The inner loop repeats until the first fraction is
                ' larger, and the outer loop repeats until the reduced denominators differ.
                cm = rnd.Next(2, 17)
                cm2 = rnd.Next(2, 17)
                Do
                    sv1 = rnd.Next(2, 17)
                Loop While sv1 Mod cm = 0
                a = sv1
                b = cm
                gcd = 1
                For i = 1 To 16
                    If a Mod i = 0 And b Mod i = 0 Then gcd = i
                Next
                sv1 = a / gcd
                cm = b / gcd

                Do
                    sv2 = rnd.Next(2, 17)
                Loop While sv2 Mod cm2 = 0
                a = sv2
                b = cm2
                gcd = 1
                For i = 1 To 16
                    If a Mod i = 0 And b Mod i = 0 Then gcd = i
                Next
                sv2 = a / gcd
                cm2 = b / gcd
            Loop Until sv1 / cm > sv2 / cm2
        Loop While cm = cm2

        monst(10) = "#" + sv1.ToString + "/" + cm.ToString + "#-#" + sv2.ToString + "/" + cm2.ToString + "#"
        ' Positive difference over the product of denominators, reduced below in two passes like
        ' the other problems.
        a = sv1 * cm2 - sv2 * cm
        b = cm * cm2
        gcd = 1
        For i = 1 To 20
            If a Mod i = 0 And b Mod i = 0 Then gcd = i
        Next
        a = a / gcd
        b = b / gcd

        gcd = 1
        For i = 1 To 20
            If a Mod i = 0 And b Mod i = 0 Then gcd = i
        Next
        a = a / gcd
        b = b / gcd

        ' Step strings follow the same layout as problem 8.
        s = Smallbai(cm, cm2) '変数の最小公倍数
        If s = cm * cm2 Then '分母が約分できない場合
            If b = 1 Then '整数になった場合
                mkota(10) = a.ToString
                stkota(10) = "#" + (sv1 * cm2).ToString + "-" + (sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                stkota(20) = "#" + (sv1 * cm2 - sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                stkota(30) = mkota(10)
            Else
                mkota(10) = "#" + a.ToString + "/" + b.ToString + "#"
                stkota(10) = "#" + (sv1 * cm2).ToString + "-" + (sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                stkota(20) = "#" + (sv1 * cm2 - sv2 * cm).ToString + "/" + (cm * cm2).ToString + "#"
                If stkota(20) <> mkota(10) Then
                    stkota(30) = mkota(10)
                Else
                    stkota(30) = ""
                End If
            End If
        Else
            If b = 1 Then '整数になった場合
                mkota(10) = a.ToString
                stkota(10) = "#" + (sv1 * s / cm).ToString + "-" + (sv2 * s / cm2).ToString + "/" + s.ToString + "#"
                stkota(20) = "#" + ((sv1 * s / cm) - (sv2 * s / cm2)).ToString + "/" + s.ToString + "#"
                stkota(30) = mkota(10)
            Else
                mkota(10) = "#" + a.ToString + "/" + b.ToString + "#"
                stkota(10) = "#" + (sv1 * s / cm).ToString + "-" + (sv2 * s / cm2).ToString + "/" + s.ToString + "#"
                stkota(20) = "#" + ((sv1 * s / cm) - (sv2 * s / cm2)).ToString + "/" + s.ToString + "#"
                If stkota(20) <> mkota(10) Then
                    stkota(30) = mkota(10)
                Else
                    stkota(30) = ""
                End If
            End If
        End If

        ' Rows are drawn at y = 55 * i, so from 55 to 550; when RadioButton5 is checked, each row
        ' also shows "=" and the answer.
        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked Then
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i) + "=" + mkota(i), 15)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i), 15)
            End If

        Next
        ' The image is assigned only after all eleven lines are drawn.
        PictureBox1.Image = img
    End Sub
    '符号の計算
    Sub mon4()
        syoki()
        miti(1) = 1
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        Dim sv1, sv2 As Integer
        Dim mon1 As String = ""
        Dim mon2 As String = ""
        monst(0) = "次の計算をしなさい。"
        ' In this method cm is a Boolean that marks a rejected pair, not a denominator.
        Dim cm As Boolean = False
        Dim i As Integer = 1

        ' i counts only accepted problems and advances only when a pair is kept, so the loop exits
        ' after exactly ten problems.
        Do
            cm = False
            ' 20 - rnd.Next(0, 41) yields -20 to 20.
            sv1 = 20 - rnd.Next(0, 41)
            sv2 = 20 - rnd.Next(0, 41)
            ' A pair of two zeros is rejected; a single zero operand is allowed.
            If sv1 = 0 And sv2 = 0 Then cm = True
            If Not cm Then
                ' Negatives are written in parentheses, positives with an explicit plus, and zero
                ' bare, so -5 and 0 give "(-5)+0".
                Select Case sv1
                    Case Is < 0
                        mon1 = "(" + sv1.ToString + ")"
                    Case Is = 0
                        mon1 = "0"
                    Case Is > 0
                        mon1 = "(+" + sv1.ToString + ")"
                End Select
                Select Case sv2
                    Case Is < 0
                        mon2 = "(" + sv2.ToString + ")"
                    Case Is = 0
                        mon2 = "0"
                    Case Is > 0
                        mon2 = "(+" + sv2.ToString + ")"
                End Select
                monst(i) = mon1 + "+" + mon2
                mkota(i) = (sv1 + sv2).ToString

                ' For operands of the same sign, the step is that sign followed by the sum of the
                ' magnitudes, for example "-(4+6)" for -4 and -6.
                If sv1 >= 0 And sv2 >= 0 Then
                    stkota(i) = "+(" & Math.Abs(sv1) & "+" & Math.Abs(sv2) & ")"
                    stkota(i + 10) = mkota(i)
                ElseIf sv1 <= 0 And sv2 <= 0 Then
                    stkota(i) = "-(" & Math.Abs(sv1) & "+" & Math.Abs(sv2) & ")"
                    stkota(i + 10) = mkota(i)
                Else
                    ' For opposite signs, the step is the sign of the sum, then the larger
                    ' magnitude minus the smaller: -7 + 3 gives "-(7-3)" and then "-4". A zero
                    ' sum, as in 5 + (-5), takes the minus branch.
                    If CDbl(mkota(i)) > 0 Then
                        If Math.Abs(sv1) > Math.Abs(sv2) Then
                            stkota(i) = "+(" & Math.Abs(sv1) & "-" & Math.Abs(sv2) & ")"
                            stkota(i + 10) = mkota(i)
                        Else
                            stkota(i) = "+(" & Math.Abs(sv2) & "-" & Math.Abs(sv1) & ")"
                            stkota(i + 10) = mkota(i)
                        End If
                    Else
                        If Math.Abs(sv1) > Math.Abs(sv2) Then
                            stkota(i) = "-(" & Math.Abs(sv1) & "-" & Math.Abs(sv2) & ")"
                            stkota(i + 10) = mkota(i)
                        Else
                            stkota(i) = "-(" & Math.Abs(sv2) & "-" & Math.Abs(sv1) & ")"
                            stkota(i + 10) = mkota(i)
                        End If

                    End If
                End If
                ' This problem set never uses a third step.
                stkota(i + 20) = ""
                ' When either operand is zero, the answer becomes the only step and replaces
                ' whatever the sign branches wrote.
                If sv2 = 0 Then
                    stkota(i) = mkota(i)
                    stkota(i + 10) = ""
                    stkota(i + 20) = ""
                End If
                If sv1 = 0 Then
                    stkota(i) = mkota(i)
                    stkota(i + 10) = ""
                    stkota(i + 20) = ""
                End If
                i = i + 1
                If i > 10 Then Exit Do
            End If
        Loop


        ' Drawing works as in Mon3; i is reused as the row counter.
        Gyou2(0, 0, monst(0), 15)
        For i = 1 To 10
            If RadioButton5.Checked Then
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i) + "=" + mkota(i), 15)
            Else
                Gyou2(0, 55 * (i - 1) + 55, "(" + i.ToString + ") " + monst(i), 15)
            End If

        Next
        PictureBox1.Image = img
    End Sub
End Class
