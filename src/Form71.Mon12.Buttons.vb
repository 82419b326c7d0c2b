' Builds a sheet of ten random proportion problems, each with one unknown term, draws them on the
' picture box, and passes problems, answers and worked steps to other forms. Mon12 fills the
' shared arrays: monst holds the title and ten problems, mkota the answers, and stkota up to three
' solution steps per problem at indexes m, m+10 and m+20. The Button10, 20, 21, 13 and 14 handlers
' copy these arrays into mondai, monkotas, moniti and monstkota before opening Form72 to Form74,
' Form76 or Form77, so a sheet has to be generated before those buttons pass anything useful.
' Other handlers call the sibling generators Mon1 to Mon11, redraw the sheet with answers, or copy
' the picture to the clipboard. Six text boxes take only digits and are checked for values 1 to 10
' before Form76 or Form77 opens.
Partial Public Class Form71

    ''' <summary>
    ''' Each of the ten problems draws a letter for the unknown and then one of four problem kinds,
    ''' so a sheet mixes all kinds. The picture is drawn only after all ten are built.
    ''' </summary>
    Sub Mon12()
        syoki()

        ' miti(1) and miti(2) are set to 3 for this sheet and reach the next form through moniti
        ' in the button handlers.
        miti(1) = 3
        miti(2) = 3

        ' The white area covers the title row at y=0 and all ten problem rows, which run from y=55
        ' to y=550.
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の比例式を解きなさい。"

        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        Dim e As Integer
        Dim f As Integer

        Dim moj1 As String = ""
        Dim moj2 As String = ""
        Dim moj3 As String = ""
        Dim moj4 As String = ""
        Dim moji As String

        Dim h As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer

        Dim cnt As Integer

        Dim moj As String = ""
        moji = ""

        ' Each pass writes monst(m), mkota(m) and the three step slots stkota(m), stkota(m+10) and
        ' stkota(m+20), so with m up to 10 the steps occupy indexes 1 to 30.
        For m As Integer = 1 To 10
            Dim hens As Integer
            ' Next(0, 11) returns 0 to 10, so "x" is chosen 8 times in 11 and "a", "b" and "y"
            ' once each.
            hens = rnd.Next(0, 11)
            If hens >= 0 And hens <= 7 Then
                moj = "x"
            ElseIf hens = 8 Then
                moj = "a"
            ElseIf hens = 9 Then
                moj = "b"
            ElseIf hens = 10 Then
                moj = "y"
            End If

            ' The problem kinds are: 0 hides a plain term; 1 wraps the unknown in (x+h) or (x-h);
            ' 2 gives the unknown a coefficient; 3 puts the unknown in both terms of one ratio.
            Select Case rnd.Next(0, 4)
                Case 0
RETRY22:
                    ' The inner loop draws a ratio a:b reduced to lowest terms with a different
                    ' from b. Once reduced, equal values can only be 1:1, and rejecting that keeps
                    ' c different from d and e different from f.
                    Do
                        Do
                            a = rnd.Next(1, 10)
                            b = rnd.Next(1, 10)


                            j = a
                            k = b
                            l = 1
                            ' Every cnt that divides both values overwrites l, so l ends as their
                            ' greatest common divisor; 15 exceeds any value drawn, which is at
                            ' most 9. Example: a=6, b=4: cnt 1 and 2 divide both, so l=2 and the
                            ' ratio becomes 3:2.
                            For cnt = 1 To 15

                                If j Mod cnt = 0 And k Mod cnt = 0 Then
                                    l = cnt
                                End If
                            Next cnt

                            ' "/" divides as floating point and the result is stored back as an
                            ' Integer; it is exact because l divides both values.
                            a = j / l
                            b = k / l
                        Loop While a = b

                        ' h and i scale a:b into the two sides of the proportion, and making them
                        ' differ keeps the two sides from being the same pair of numbers.
                        Do
                            h = rnd.Next(1, 10)
                            i = rnd.Next(1, 10)
                        Loop While h = i
                        ' Both sides are multiples of a:b, so c*f always equals d*e. Example:
                        ' a:b=3:2, h=4, i=5 gives 12:8 = 15:10, and 12*10 = 8*15 = 120. With every
                        ' factor at most 9, each term is at most 81, which is below the 100 limit
                        ' tested by the outer loop.
                        c = h * a
                        d = h * b
                        e = i * a
                        f = i * b
                    Loop While c >= 100 Or d >= 100 Or e >= 100 Or f >= 100

                    moj1 = c.ToString
                    moj2 = d.ToString
                    moj3 = e.ToString
                    moj4 = f.ToString
                    ' This second draw picks which of the four positions is replaced by the
                    ' letter; the hidden number becomes the answer in mkota.
                    Select Case rnd.Next(0, 4)
                        Case 0
                            ' With the example numbers this gives "x：8=15：10", answer "x=12", and
                            ' first step "x×10=15×8".
                            monst(m) = moj & "：" & moj2 & "=" & moj3 & "：" & moj4
                            mkota(m) = moj & "=" & moj1
                            stkota(m) = moj & "×" & moj4 & "=" & moj3 & "×" & moj2
                            ' The test compares the divisor's text with "1". When the divisor is
                            ' 1, the cross-product already states the answer, so step 2 is the
                            ' answer and step 3 is left empty. Otherwise step 2 shows the quotient
                            ' between # marks and step 3 the answer.
                            If moj4 = "1" Then
                                stkota(m + 10) = mkota(m)
                                stkota(m + 20) = ""
                            Else
                                stkota(m + 10) = moj & "=#" & moj3 & "× " & moj2 & "/" & moj4 & "#"
                                stkota(m + 20) = mkota(m)
                            End If
                        Case 1
                            monst(m) = moj1 & "：" & moj & "=" & moj3 & "：" & moj4
                            mkota(m) = moj & "=" & moj2
                            ' The unknown now stands in the second term, so its cross-product
                            ' partner is e and the other product is c×f.
                            stkota(m) = moj & "×" & moj3 & "=" & moj1 & "×" & moj4
                            If moj3 = "1" Then
                                stkota(m + 10) = mkota(m)
                                stkota(m + 20) = ""
                            Else
                                stkota(m + 10) = moj & "=#" & moj1 & "× " & moj4 & "/" & moj3 & "#"
                                stkota(m + 20) = mkota(m)
                            End If
                        Case 2
                            monst(m) = moj1 & "：" & moj2 & "=" & moj & "：" & moj4
                            mkota(m) = moj & "=" & moj3
                            stkota(m) = moj & "×" & moj2 & "=" & moj1 & "×" & moj4
                            If moj2 = "1" Then
                                stkota(m + 10) = mkota(m)
                                stkota(m + 20) = ""
                            Else
                                stkota(m + 10) = moj & "=#" & moj1 & "× " & moj4 & "/" & moj2 & "#"
                                stkota(m + 20) = mkota(m)
                            End If
                        Case 3
                            monst(m) = moj1 & "：" & moj2 & "=" & moj3 & "：" & moj
                            mkota(m) = moj & "=" & moj4
                            stkota(m) = moj & "×" & moj1 & "=" & moj2 & "×" & moj3
                            If moj1 = "1" Then
                                stkota(m + 10) = mkota(m)
                                stkota(m + 20) = ""
                            Else
                                stkota(m + 10) = moj & "=#" & moj2 & "× " & moj3 & "/" & moj1 & "#"
                                stkota(m + 20) = mkota(m)
                            End If
                    End Select
                ' Here the unknown is written as (x+h) or (x-h) in place of one term, so the
                ' answer is that hidden term minus the signed offset h.
                Case 1
RETRY21:
                    Do
                        Do
                            a = rnd.Next(1, 10)
                            b = rnd.Next(1, 10)

                            j = a
                            k = b
                            l = 1
                            For cnt = 1 To 15

                                If j Mod cnt = 0 And k Mod cnt = 0 Then
                                    l = cnt
                                End If
                            Next cnt

                            a = j / l
                            b = k / l
                        Loop While a = b

                        Do
                            h = rnd.Next(1, 10)
                            i = rnd.Next(1, 10)
                        Loop While h = i
                        c = h * a
                        d = h * b
                        e = i * a
                        f = i * b
                    Loop While c >= 100 Or d >= 100 Or e >= 100 Or f >= 100

                    moj1 = c.ToString
                    moj2 = d.ToString
                    moj3 = e.ToString
                    moj4 = f.ToString
                    ' h is reused here as an offset of 1 to 9. Next(0, 2) returns 0 or 1, so the
                    ' sign is flipped about half the time.
                    h = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        h = -1 * h
                    End If
                    ' moji carries its own sign: a negative number already prints as "-3", while a
                    ' positive one gets a "+" prefix. "(x" & moji & ")" therefore reads (x+3) or
                    ' (x-3).
                    If h < 0 Then
                        moji = h.ToString
                    Else
                        moji = "+" & h.ToString
                    End If
                    Select Case rnd.Next(0, 4)
                        Case 0
                            monst(m) = "(" & moj & moji & ")" & "：" & moj2 & "=" & moj3 & "：" & moj4
                            ' Example with c=12 and h=-3: "(x-3)：8=15：10" gives x-3=12, and c - h
                            ' = 12-(-3) = 15.
                            mkota(m) = moj & "=" & (c - h).ToString
                            stkota(m) = moj4 & "(" & moj & moji & ")=" & moj2 & "×" & moj3
                            ' (d*e)/f equals the hidden term c exactly because c*f = d*e, so the
                            ' printed value is a whole number. Example: 8*15/10 = 12.
                            stkota(m + 10) = moj & moji & "=" & ((d * e) / f).ToString
                            stkota(m + 20) = mkota(m)
                        Case 1
                            monst(m) = moj1 & "：" & "(" & moj & moji & ")=" & moj3 & "：" & moj4
                            mkota(m) = moj & "=" & (d - h).ToString
                            stkota(m) = moj3 & "(" & moj & moji & ")=" & moj1 & "×" & moj4
                            stkota(m + 10) = moj & moji & "=" & ((c * f) / e).ToString
                            stkota(m + 20) = mkota(m)
                        Case 2
                            monst(m) = moj1 & "：" & moj2 & "=" & "(" & moj & moji & ")" & "：" & moj4
                            mkota(m) = moj & "=" & (e - h).ToString
                            stkota(m) = moj2 & "(" & moj & moji & ")=" & moj1 & "×" & moj4
                            stkota(m + 10) = moj & moji & "=" & ((c * f) / d).ToString
                            stkota(m + 20) = mkota(m)
                        Case 3
                            monst(m) = moj1 & "：" & moj2 & "=" & moj3 & "：" & "(" & moj & moji & ")"
                            mkota(m) = moj & "=" & (f - h).ToString
                            stkota(m) = moj1 & "(" & moj & moji & ")=" & moj2 & "×" & moj3
                            stkota(m + 10) = moj & moji & "=" & ((d * e) / c).ToString
                            stkota(m + 20) = mkota(m)
                    End Select
                ' The unknown gets a coefficient h. Drawing h from 2 to 9 keeps the coefficient
                ' from being 1, and i still has to differ from h.
                Case 2
RETRY23:
                    Do
                        Do
                            a = rnd.Next(1, 10)
                            b = rnd.Next(1, 10)

                            j = a
                            k = b
                            l = 1
                            For cnt = 1 To 15

                                If j Mod cnt = 0 And k Mod cnt = 0 Then
                                    l = cnt
                                End If
                            Next cnt

                            a = j / l
                            b = k / l
                        Loop While a = b

                        Do
                            h = rnd.Next(2, 10)
                            i = rnd.Next(1, 10)
                        Loop While h = i
                        c = h * a
                        d = h * b
                        e = i * a
                        f = i * b
                    Loop While c >= 100 Or d >= 100 Or e >= 100 Or f >= 100

                    moj1 = c.ToString
                    moj2 = d.ToString
                    moj3 = e.ToString
                    moj4 = f.ToString
                    moji = h.ToString
                    Select Case rnd.Next(0, 4)
                        Case 0
                            monst(m) = moji & moj & "：" & moj2 & "=" & moj3 & "：" & moj4
                            ' The hidden term is divided by the coefficient and reduced by the
                            ' same divisor search. A reduced denominator of 1 prints a whole
                            ' number; otherwise the answer is written as #numerator/denominator#.
                            ' Example: c=12 and h=4 give gcd 4, so "x=3".
                            j = c
                            k = h
                            l = 1
                            For cnt = 1 To 15

                                If j Mod cnt = 0 And k Mod cnt = 0 Then
                                    l = cnt
                                End If
                            Next cnt
                            j = j / l
                            k = k / l
                            If k = 1 Then
                                mkota(m) = moj & "=" & j.ToString
                            Else
                                mkota(m) = moj & "=#" & j.ToString & "/" & k.ToString & "#"
                            End If
                            ' The first step multiplies the coefficient term by the diagonal term;
                            ' for "4x：8=15：10" it reads "4x×10=8×15".
                            stkota(m) = moji & moj & "×" & moj4 & "=" & moj2 & "×" & moj3
                            If h = 1 Then
                                stkota(m + 10) = moj & "=#" & moj2 & "× " & moj3 & "/" & moj4 & "#"
                                stkota(m + 20) = mkota(m)
                            Else
                                ' Step 2 writes x as the product of the opposite pair over the
                                ' diagonal term times the coefficient.
                                stkota(m + 10) = moj & "=#" & moj2 & "× " & moj3 & "/" & moj4 & "× " & moji & "#"
                                stkota(m + 20) = mkota(m)
                            End If
                        Case 1
                            monst(m) = moj1 & "：" & moji & moj & "=" & moj3 & "：" & moj4
                            j = d
                            k = h
                            l = 1
                            For cnt = 1 To 15

                                If j Mod cnt = 0 And k Mod cnt = 0 Then
                                    l = cnt
                                End If
                            Next cnt
                            j = j / l
                            k = k / l
                            If k = 1 Then
                                mkota(m) = moj & "=" & j.ToString
                            Else
                                mkota(m) = moj & "=#" & j.ToString & "/" & k.ToString & "#"
                            End If
                            stkota(m) = moji & moj & "×" & moj3 & "=" & moj1 & "×" & moj4
                            stkota(m + 10) = moj & "=#" & moj1 & "× " & moj4 & "/" & moj3 & "× " & moji & "#"
                            stkota(m + 20) = mkota(m)
                        Case 2
                            monst(m) = moj1 & "：" & moj2 & "=" & moji & moj & "：" & moj4
                            ' Unlike c and d, e is i*a with i different from h, so it need not be
                            ' a multiple of h. Example: e=15 and h=4 share only 1, so the answer
                            ' is "x=#15/4#".
                            j = e
                            k = h
                            l = 1
                            For cnt = 1 To 15

                                If j Mod cnt = 0 And k Mod cnt = 0 Then
                                    l = cnt
                                End If
                            Next cnt
                            j = j / l
                            k = k / l
                            If k = 1 Then
                                mkota(m) = moj & "=" & j.ToString
                            Else
                                mkota(m) = moj & "=#" & j.ToString & "/" & k.ToString & "#"
                            End If
                            stkota(m) = moji & moj & "×" & moj2 & "=" & moj1 & "×" & moj4
                            stkota(m + 10) = moj & "=#" & moj1 & "× " & moj4 & "/" & moj2 & "× " & moji & "#"
                            stkota(m + 20) = mkota(m)
                        Case 3
                            monst(m) = moj1 & "：" & moj2 & "=" & moj3 & "：" & moji & moj
                            j = f
                            k = h
                            l = 1
                            For cnt = 1 To 15

                                If j Mod cnt = 0 And k Mod cnt = 0 Then
                                    l = cnt
                                End If
                            Next cnt
                            j = j / l
                            k = k / l
                            If k = 1 Then
                                mkota(m) = moj & "=" & j.ToString
                            Else
                                mkota(m) = moj & "=#" & j.ToString & "/" & k.ToString & "#"
                            End If
                            stkota(m) = moji & moj & "×" & moj1 & "=" & moj2 & "×" & moj3
                            stkota(m + 10) = moj & "=#" & moj2 & "× " & moj3 & "/" & moj1 & "× " & moji & "#"
                            stkota(m + 20) = mkota(m)
                    End Select
                ' The unknown stands alone in one term and, shifted by the difference of the two
                ' numbers it replaces, in the other term of the same ratio. The branch on which
                ' number is larger keeps that printed difference positive and picks "+" or "-".
                Case 3
RETRY24:
                    Do
                        Do
                            a = rnd.Next(1, 10)
                            b = rnd.Next(1, 10)

                            j = a
                            k = b
                            l = 1
                            For cnt = 1 To 15

                                If j Mod cnt = 0 And k Mod cnt = 0 Then
                                    l = cnt
                                End If
                            Next cnt

                            a = j / l
                            b = k / l
                        Loop While a = b

                        Do
                            h = rnd.Next(1, 10)
                            i = rnd.Next(1, 10)
                        Loop While h = i
                        c = h * a
                        d = h * b
                        e = i * a
                        f = i * b
                    Loop While c >= 100 Or d >= 100 Or e >= 100 Or f >= 100

                    moj1 = c.ToString
                    moj2 = d.ToString
                    moj3 = e.ToString
                    moj4 = f.ToString
                    Select Case rnd.Next(0, 4)
                        Case 0
                            ' Example: c=12, d=8, e=15, f=10. Since d is not greater than c, the
                            ' problem is "x：(x-4)=15：10", and x=12 restores 12:8.
                            mkota(m) = moj & "=" & moj1
                            If d > c Then
                                monst(m) = moj & "：" & "(" & moj & "+" & (d - c).ToString & ")" & "=" & moj3 & "：" & moj4
                                ' Cross-multiplying gives e times the bracket equals f times x.
                                ' Step 2 collects x: with the example numbers, "15(x-4)=10x"
                                ' becomes "5x=60". c-d = h(a-b) and e-f = i(a-b) always share a
                                ' sign, so one expression serves both branches.
                                stkota(m) = moj3 & "(" & moj & "+" & (d - c).ToString & ")" & "=" & moj4 & moj
                                stkota(m + 10) = (e - f).ToString & moj & "=" & (e * (c - d)).ToString
                                stkota(m + 20) = mkota(m)
                            Else
                                monst(m) = moj & "：" & "(" & moj & "-" & (c - d).ToString & ")" & "=" & moj3 & "：" & moj4
                                stkota(m) = moj3 & "(" & moj & "-" & (c - d).ToString & ")" & "=" & moj4 & moj
                                stkota(m + 10) = (e - f).ToString & moj & "=" & (e * (c - d)).ToString
                                stkota(m + 20) = mkota(m)
                            End If
                        Case 1
                            ' Here the answer is d, and the bracket in the first term is x shifted
                            ' by the difference between d and c.
                            mkota(m) = moj & "=" & moj2
                            If d > c Then
                                monst(m) = "(" & moj & "-" & (d - c).ToString & ")" & "：" & moj & "=" & moj3 & "：" & moj4
                                stkota(m) = moj4 & "(" & moj & "-" & (d - c).ToString & ")" & "=" & moj3 & moj
                                stkota(m + 10) = (f - e).ToString & moj & "=" & (f * (d - c)).ToString
                                stkota(m + 20) = mkota(m)
                            Else
                                monst(m) = "(" & moj & "+" & (c - d).ToString & ")" & "：" & moj & "=" & moj3 & "：" & moj4
                                stkota(m) = moj4 & "(" & moj & "+" & (c - d).ToString & ")" & "=" & moj3 & moj
                                stkota(m + 10) = (f - e).ToString & moj & "=" & (f * (d - c)).ToString
                                stkota(m + 20) = mkota(m)
                            End If
                        Case 2
                            ' This time the answer is e, and the bracket in the last term is built
                            ' from the difference between e and f.
                            mkota(m) = moj & "=" & moj3
                            If e > f Then
                                monst(m) = moj1 & "：" & moj2 & "=" & moj & "：" & "(" & moj & "-" & (e - f).ToString & ")"
                                stkota(m) = moj1 & "(" & moj & "-" & (e - f).ToString & ")" & "=" & moj2 & moj
                                stkota(m + 10) = (c - d).ToString & moj & "=" & (c * (e - f)).ToString
                                stkota(m + 20) = mkota(m)
                            Else
                                monst(m) = moj1 & "：" & moj2 & "=" & moj & "：" & "(" & moj & "+" & (f - e).ToString & ")"
                                stkota(m) = moj1 & "(" & moj & "+" & (f - e).ToString & ")" & "=" & moj2 & moj
                                stkota(m + 10) = (c - d).ToString & moj & "=" & (c * (e - f)).ToString
                                stkota(m + 20) = mkota(m)
                            End If
                        Case 3
                            ' The answer is f, with the bracket placed in the third term.
                            mkota(m) = moj & "=" & moj4
                            If e > f Then
                                monst(m) = moj1 & "：" & moj2 & "=" & "(" & moj & "+" & (e - f).ToString & ")" & "：" & moj
                                stkota(m) = moj2 & "(" & moj & "+" & (e - f).ToString & ")" & "=" & moj1 & moj
                                stkota(m + 10) = (d - c).ToString & moj & "=" & (d * (f - e)).ToString
                                stkota(m + 20) = mkota(m)
                            Else
                                monst(m) = moj1 & "：" & moj2 & "=" & "(" & moj & "-" & (f - e).ToString & ")" & "：" & moj
                                stkota(m) = moj2 & "(" & moj & "-" & (f - e).ToString & ")" & "=" & moj1 & moj
                                stkota(m + 10) = (d - c).ToString & moj & "=" & (d * (f - e)).ToString
                                stkota(m + 20) = mkota(m)
                            End If
                    End Select
            End Select
        Next

        ' The title is drawn at the top, and problem n is drawn 55 pixels per row below it,
        ' starting at y=55.
        Gyou2(0, 0, monst(0), 15)

        For n As Integer = 1 To 10
            ' When RadioButton5 is checked, each answer is drawn on the same row at x=470;
            ' otherwise only the problems are shown.
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (n - 1) + 55, "(" & n.ToString & ") " & monst(n), 25)
                Gyou2(470, 55 * (n - 1) + 55, mkota(n), 25)
            Else
                Gyou2(0, 55 * (n - 1) + 55, "(" & n.ToString & ") " & monst(n), 25)
            End If
        Next
        PictureBox1.Image = img
    End Sub

    ''' <summary>
    ''' The arrays are copied before the form is shown so that it receives this sheet. The copy
    ''' reads indexes 0 to 10 and 0 to 100, so every array involved must have at least 11 and 101
    ''' elements.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        For i As Integer = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next

        For j As Integer = 0 To 100
            monstkota(j) = stkota(j)
        Next
        ' With the default form instance, Close disposes an open Form72 and Show then creates a
        ' new one after the copy.
        Form72.Close()
        Form72.Show()
    End Sub

    ''' <summary>
    ''' This runs the same copy as Button10 and then reopens Form73.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        For i As Integer = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next

        For j As Integer = 0 To 100
            monstkota(j) = stkota(j)
        Next
        Form73.Close()
        Form73.Show()
    End Sub

    ''' <summary>
    ''' This runs the same copy as Button10 and then reopens Form74.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        For i As Integer = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next
        For j As Integer = 0 To 100
            monstkota(j) = stkota(j)
        Next
        Form74.Close()
        Form74.Show()
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Dim result As DialogResult
        ' The drawn sheet is placed on the clipboard only after the user answers Yes.
        result = MessageBox.Show("クリックボードにコピーしますか？", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        ' ボタンが押された時の処理
        If result = DialogResult.Yes Then
            With PictureBox1
                ' While no image has been assigned, the clipboard is left unchanged.
                If Not .Image Is Nothing Then
                    ' クリップボードへビットマップデータを設定する
                    Clipboard.SetDataObject(.Image, True)
                End If
            End With
            MessageBox.Show("クリックボードにコピーしました。")
        End If

    End Sub


    ''' <summary>
    ''' Each of these handlers only starts one generator, and each generator redraws the picture
    ''' with its own problem set.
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


    ''' <summary>
    ''' Button numbers do not match generator numbers here: Button11 runs Mon10, Button15 runs
    ''' Mon11, and Button16 runs Mon12.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Mon10()
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Mon11()
    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Mon12()
    End Sub

    ''' <summary>
    ''' This handler copies no arrays before reopening Form75.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        Form75.Close()
        Form75.Show()


    End Sub
    ''' <summary>
    ''' The current sheet is redrawn with each answer appended to its problem. Only stkota is copied
    ''' here; mondai, monkotas and moniti are left as they were.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        For i As Integer = 0 To 100
            monstkota(i) = stkota(i)
        Next

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        Gyou2(0, 0, monst(0), 15)

        For n As Integer = 1 To 10

            ' mkota already starts with the letter, so a row reads like "(1) x：8=15：10=x=12".
            Gyou2(0, 55 * (n - 1) + 55, "(" & n.ToString & ") " & monst(n) & "=" & mkota(n), 15)
        Next
        PictureBox1.Image = img

        ' The button hides itself after use, and selecting RadioButton5 makes later Mon12 sheets
        ' draw the answer column.
        Button12.Hide()
        RadioButton6.Checked = False
        RadioButton5.Checked = True

    End Sub

    ''' <summary>
    ''' Checks TextBox3 to TextBox8 in order, then copies the sheet and reopens Form76. The first
    ''' invalid box stops the handler.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim n As Integer
        ' The empty test comes first because an empty box is skipped, not refused.
        If TextBox3.Text <> "" Then
            ' Or evaluates every part. When TryParse fails, n is 0, so n < 1 also holds and the
            ' message appears. Example: "11" parses, but 11 > 10 rejects it.
            If Not Integer.TryParse(TextBox3.Text, n) Or n > 10 Or n < 1 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        End If

        If TextBox4.Text <> "" Then
            If Not Integer.TryParse(TextBox4.Text, n) Or n > 10 Or n < 1 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
        End If

        If TextBox5.Text <> "" Then
            If Not Integer.TryParse(TextBox5.Text, n) Or n > 10 Or n < 1 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox5.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If
        End If

        If TextBox6.Text <> "" Then
            If Not Integer.TryParse(TextBox6.Text, n) Or n > 10 Or n < 1 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox6.Text = ""
                TextBox6.Focus()
                Exit Sub
            End If
        End If

        If TextBox7.Text <> "" Then
            If Not Integer.TryParse(TextBox7.Text, n) Or n > 10 Or n < 1 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox7.Text = ""
                TextBox7.Focus()
                Exit Sub
            End If
        End If

        If TextBox8.Text <> "" Then
            If Not Integer.TryParse(TextBox8.Text, n) Or n > 10 Or n < 1 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox8.Text = ""
                TextBox8.Focus()
                Exit Sub
            End If
        End If


        ' This copy only runs once every non-empty box holds a value from 1 to 10.
        For i As Integer = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next
        For j As Integer = 0 To 100
            monstkota(j) = stkota(j)
        Next
        Form76.Close()
        Form76.Show()
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress, TextBox7.KeyPress, TextBox6.KeyPress, TextBox5.KeyPress, TextBox4.KeyPress, TextBox3.KeyPress

        ' "0"～"9"、およびBackSpace以外の場合、イベントをキャンセルする
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            ' Setting Handled discards the key, so only digits and backspace reach the box. Values
            ' such as "0" or "11" can still be typed, which is why the click handlers check the
            ' range.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks only TextBox3 to TextBox6, using the same rules as Button13, before copying the sheet
    ''' and reopening Form77.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim n As Integer
        If TextBox3.Text <> "" Then
            If Not Integer.TryParse(TextBox3.Text, n) Or n > 10 Or n < 1 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        End If

        If TextBox4.Text <> "" Then
            If Not Integer.TryParse(TextBox4.Text, n) Or n > 10 Or n < 1 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
        End If

        If TextBox5.Text <> "" Then
            If Not Integer.TryParse(TextBox5.Text, n) Or n > 10 Or n < 1 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox5.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If
        End If

        If TextBox6.Text <> "" Then
            If Not Integer.TryParse(TextBox6.Text, n) Or n > 10 Or n < 1 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox6.Text = ""
                TextBox6.Focus()
                Exit Sub
            End If
        End If

        ' This copy is identical to the one in the other handlers and runs after all four boxes
        ' pass.
        For i As Integer = 0 To 10
            mondai(i) = monst(i)
            monkotas(i) = mkota(i)
            moniti(i) = miti(i)
        Next

        For j As Integer = 0 To 100
            monstkota(j) = stkota(j)
        Next
        Form77.Close()
        Form77.Show()
    End Sub
End Class
