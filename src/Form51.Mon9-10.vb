' Builds and draws two ten-question worksheets in which the learner expands and simplifies linear
' expressions with fractional coefficients. Mon9 makes problems of the form p1(A·v + B) + p2(C·v +
' D), where A to D are random reduced fractions and p1, p2 are nonzero integers. Mon10 makes
' problems of the form E(a·v + b) + F(c·v + d), with fraction multipliers E, F and integer inner
' terms. Both store the question in monst, the final answer in mkota, and three working stages in
' stkota at gbn, gbn + 10 and gbn + 20, writing every fraction as #numerator/denominator#. After
' filling slots 1 to 10, each draws a heading and one row per question through Gyou2, appending
' "=answer" when RadioButton5 is checked.
Partial Public Class Form51
    Public Sub Mon9()
        ' syoki runs before anything else here. The white fill then covers the 600 by 610 area so
        ' nothing from the previous worksheet stays visible.
        syoki()
        miti(1) = 1
        miti(10) = 11
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        ' Index 0 of monst is the heading drawn at the top; the questions use indices 1 to 10,
        ' matching mkota.
        monst(0) = "次の計算をしなさい。"
        Dim p1, p2 As Integer
        Dim st7, st8, st9 As String
        Dim a1, a2, a3, a4 As Integer
        Dim i, i1, i2, i3, i4 As Integer

        Dim st1, st2, st4, st5 As String

        Dim m1, m2, hp As Integer
        Dim frz1, frz2, frz3, frz4, sg8 As Boolean
        Dim gbns, gbnb, gbn As Integer
        Dim st6 As String
        Dim stb1, stb2 As String
        Dim sta10, sta11 As String
        stb1 = ""
        st1 = ""
        st2 = ""
        st4 = ""
        st5 = ""
        st6 = ""
        st7 = ""
        st8 = ""
        st9 = ""
        sta10 = ""
        sta11 = ""
        ' gbn is the slot for the next question. It advances only when an attempt passes every
        ' size check, so a rejected attempt is simply overwritten in the same slot on the next
        ' pass.
        gbn = 1

        ' The outer loop makes one attempt per pass and leaves only through the Exit Do once slot
        ' 10 has been filled.
        Do
            ' Loop 1 repeats until the reduced x coefficient of the answer has an absolute
            ' numerator and a denominator both below 100.
            Do 'ループ1
                ' Loop 2 regenerates the four bracket fractions until the problem mixes whole
                ' numbers and fractions as sg8 requires.
                Do 'ループ2

                    ' frz1 to frz4 record whether the first x term, second x term, first constant
                    ' and second constant reduced to whole numbers. They are reset on every
                    ' attempt.
                    frz1 = False
                    frz2 = False
                    frz3 = False
                    frz4 = False
                    sg8 = False

                    '式を生成

                    p1 = rnd.Next(0, 10)
                    ' Here p1 only picks the letter string: values 0 to 5 give "x" (six chances in
                    ' ten), and 6 to 9 each give one other string. p1 is later reused as the first
                    ' multiplier.
                    If p1 >= 0 And p1 <= 5 Then
                        stb1 = "x"
                    ElseIf p1 = 6 Then
                        stb1 = "a"
                    ElseIf p1 = 7 Then
                        stb1 = "b"
                    ElseIf p1 = 8 Then
                        stb1 = "ab"
                    ElseIf p1 = 9 Then
                        stb1 = "x^"
                    End If

                    ' Given Random's exclusive upper bound, the numerator is ±1 to ±9 (never 0)
                    ' and the denominator a2 is 1 to 9.
                    a1 = rnd.Next(1, 10) '1つ目の分数
                    If rnd.Next(0, 2) < 1 Then
                        a1 = a1 * -1
                    Else
                        a1 = a1
                    End If


                    a2 = rnd.Next(1, 10)
                    m1 = a1
                    m2 = a2
                    hp = 1
                    ' Finds the greatest common divisor by keeping the last i1 from 1 to 20 that
                    ' divides both numbers. Both magnitudes are at most 9, so 20 is enough, and
                    ' Mod of a negative m1 still gives 0 for a divisor. Example: -6 and 4 give hp
                    ' = 2.
                    For i1 = 1 To 20
                        If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                            hp = i1
                        End If
                    Next
                    ' hp divides both values exactly, so the division result fits back into the
                    ' Integer. Example: -6/4 becomes -3/2, and st1 is then written as "-#3/2#x".
                    m1 = m1 / hp
                    m2 = m2 / hp
                    ' A whole coefficient of 1 prints as just the letter, and -1 prints as "-"
                    ' plus the letter.
                    If m2 = 1 Then
                        Select Case m1
                            Case Is < -1
                                st1 = m1.ToString + stb1
                            Case Is = -1
                                st1 = "-" + stb1
                            Case Is = 1
                                st1 = stb1
                            Case Is > 1
                                st1 = m1.ToString + stb1
                        End Select
                        frz1 = True
                    Else
                        If a1 < 0 Then
                            stb2 = "-"
                        Else
                            stb2 = ""
                        End If
                        ' The sign is taken from the unreduced a1, which has the same sign as m1
                        ' because hp is positive. The numerator is written as an absolute value
                        ' between the # marks.
                        st1 = stb2 + "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#" + stb1
                        frz1 = False
                    End If
                    ' The reduced values replace the random ones, so the answer and expansion
                    ' below work from lowest terms.
                    a1 = m1
                    a2 = m2

                    ' The second x coefficient goes through the same steps, producing st2 and
                    ' frz2.
                    a3 = rnd.Next(1, 10) '3つ目の分数
                    If rnd.Next(0, 2) < 1 Then
                        a3 = a3 * -1
                    Else
                        a3 = a3
                    End If

                    a4 = rnd.Next(1, 10)
                    m1 = a3
                    m2 = a4
                    hp = 1
                    For i1 = 1 To 20
                        If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                            hp = i1
                        End If
                    Next
                    m1 = m1 / hp
                    m2 = m2 / hp
                    If m2 = 1 Then
                        Select Case m1
                            Case Is < -1
                                st2 = m1.ToString + stb1
                            Case Is = -1
                                st2 = "-" + stb1
                            Case Is = 1
                                st2 = stb1
                            Case Is > 1
                                st2 = m1.ToString + stb1
                        End Select
                        frz2 = True
                    Else
                        If a3 < 0 Then
                            stb2 = "-"
                        Else
                            stb2 = ""
                        End If
                        st2 = stb2 + "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#" + stb1
                        frz2 = False
                    End If
                    a3 = m1
                    a4 = m2

                    ' The first constant term is i2/i3. Because it follows the x term inside the
                    ' bracket, it always carries a "+" or "-".
                    i2 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        i2 = i2 * -1
                    Else
                        i2 = i2
                    End If

                    i3 = rnd.Next(1, 10) '2つ目の分数
                    m1 = i2
                    m2 = i3
                    hp = 1
                    For i1 = 1 To 20
                        If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                            hp = i1
                        End If
                    Next
                    m1 = m1 / hp
                    m2 = m2 / hp
                    ' A whole-number constant keeps its digit even when it is 1, since there is no
                    ' letter to stand in for it.
                    If m2 = 1 Then
                        Select Case m1
                            Case Is < 0
                                st4 = m1.ToString
                            Case Is = 0
                                st4 = ""
                            Case Is > 0
                                st4 = "+" + m1.ToString
                        End Select
                        frz3 = True
                    Else
                        If i2 < 0 Then
                            stb2 = "-"
                        Else
                            stb2 = "+"
                        End If
                        st4 = stb2 + "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                        frz3 = False
                    End If
                    i2 = m1
                    i3 = m2

                    ' i is reused here as the numerator of the second constant, not as a loop
                    ' counter. This produces st5 and frz4.
                    i = rnd.Next(1, 10) '4つめの分数
                    If rnd.Next(0, 2) < 1 Then
                        i = i * -1
                    Else
                        i = i
                    End If

                    i4 = rnd.Next(1, 10)
                    m1 = i
                    m2 = i4
                    hp = 1
                    For i1 = 1 To 20
                        If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                            hp = i1
                        End If
                    Next
                    m1 = m1 / hp
                    m2 = m2 / hp
                    If m2 = 1 Then
                        Select Case m1
                            Case Is < 0
                                st5 = m1.ToString
                            Case Is = 0
                                st5 = ""
                            Case Is > 0
                                st5 = "+" + m1.ToString
                        End Select
                        frz4 = True
                    Else
                        If i < 0 Then
                            stb2 = "-"
                        Else
                            stb2 = "+"
                        End If
                        st5 = stb2 + "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                        frz4 = False
                    End If
                    i = m1
                    i4 = m2

                    ' p1 and p2 are the integer multipliers in front of the two brackets. Each is
                    ' ±1 to ±9 and is never 0.
                    p1 = rnd.Next(1, 10) '中の未定数
                    If rnd.Next(0, 2) < 1 Then
                        p1 = p1 * -1
                    End If

                    p2 = rnd.Next(1, 10)
                    If rnd.Next(0, 2) < 1 Then
                        p2 = p2 * -1
                    End If

                    ' st6 starts the expression, so a positive p1 gets no "+". A value of 1
                    ' disappears and -1 becomes a bare "-".
                    Select Case p1
                        Case Is < -1
                            st6 = p1.ToString
                        Case Is = -1
                            st6 = "-"
                        Case Is = 1
                            st6 = ""
                        Case Is > 1
                            st6 = p1.ToString
                    End Select

                    ' st7 sits between the two brackets, so it always carries a sign: 1 gives "+",
                    ' 3 gives "+3", and -1 gives "-".
                    Select Case p2
                        Case Is < -1
                            st7 = p2.ToString
                        Case Is = -1
                            st7 = "-"
                        Case Is = 1
                            st7 = "+"
                        Case Is > 1
                            st7 = "+" + p2.ToString
                    End Select


                    ' Plain parentheses are used only when both bracket terms are whole numbers.
                    ' If either term is a #…# fraction, the bracket is written with the characters
                    ' Í and Ì instead.
                    If frz1 = True And frz3 = True Then
                        monst(gbn) = st6 + "(" + st1 + st4 + ")"
                    Else
                        monst(gbn) = st6 + "Í" + st1 + st4 + "Ì"
                    End If

                    If frz2 = True And frz4 = True Then
                        monst(gbn) = monst(gbn) + st7 + "(" + st2 + st5 + ")"
                    Else
                        monst(gbn) = monst(gbn) + st7 + "Í" + st2 + st5 + "Ì"
                    End If

                    ' sg8 forces another round of loop 2 when both x terms are whole or both
                    ' constants are whole. Every accepted problem therefore has at least one
                    ' fraction among the x terms and one among the constants.
                    If frz1 = True And frz2 = True Then
                        sg8 = True
                    End If
                    If frz3 = True And frz4 = True Then '整数+整数の場合
                        sg8 = True
                    End If

                Loop While sg8 = True

                ' The x coefficient is p1·a1/a2 + p2·a3/a4 over the common denominator a2·a4.
                ' Example: p1 = 2, a1/a2 = 1/2, p2 = -1, a3/a4 = 2/3 gives m1 = 6 - 4 = 2 and m2 =
                ' 6, which reduces to 1/3.
                m1 = p1 * a1 * a4 + p2 * a3 * a2
                m2 = a2 * a4
                ' This keeps the sign in the numerator, so later text building only has to look at
                ' m1.
                If m2 < 0 Then
                    m1 = m1 * -1
                    m2 = m2 * -1
                End If
                ' The divisor search runs up to 100 because the products can be larger. When m1 is
                ' 0, every divisor of m2 qualifies, so a zero coefficient reduces to 0/1 and takes
                ' the whole-number branch.
                hp = 1
                For i1 = 1 To 100
                    If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                        hp = i1
                    End If
                Next
                m1 = m1 / hp
                m2 = m2 / hp

            Loop Until Math.Abs(m1) < 100 And m2 < 100

            ' Builds the x part of the answer. A zero coefficient leaves mkota empty so the
            ' constant step can decide whether to write "0".
            If m2 = 1 Then
                Select Case m1
                    Case Is < -1
                        mkota(gbn) = m1.ToString + stb1
                    Case Is = -1
                        mkota(gbn) = "-" + stb1
                    Case Is = 0
                        mkota(gbn) = ""
                    Case Is = 1
                        mkota(gbn) = stb1
                    Case Is > 1
                        mkota(gbn) = m1.ToString + stb1
                End Select
            Else

                ' Unlike the question terms, the answer's leading x part never gets a "+".
                If m1 < 0 Then
                    stb2 = "-"
                Else
                    stb2 = ""
                End If
                mkota(gbn) = stb2 + "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#" + stb1
                If m1 = 0 Then
                    mkota(gbn) = ""
                End If
            End If

            ' The constant part is p1·i2/i3 + p2·i/i4, formed the same way. Its size is not
            ' checked inside loop 1 but by the If further down.
            m1 = p1 * i2 * i4 + p2 * i * i3
            m2 = i3 * i4
            If m2 < 0 Then
                m1 = m1 * -1
                m2 = m2 * -1
            End If

            hp = 1
            For i1 = 1 To 100
                If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                    hp = i1
                End If
            Next
            m1 = m1 / hp
            m2 = m2 / hp

            ' The constant is appended with "+" only when an x part already precedes it, and "0"
            ' is written only when both parts are zero. Example: "#1/3#x" with constant 5 gives
            ' "#1/3#x+5"; with x part empty it gives "5".
            If m2 = 1 Then
                Select Case m1
                    Case Is < 0
                        mkota(gbn) = mkota(gbn) + m1.ToString
                    Case Is = 0
                        If mkota(gbn) = "" Then
                            mkota(gbn) = "0"
                        Else
                            mkota(gbn) = mkota(gbn)
                        End If
                    Case Is > 0
                        If mkota(gbn) = "" Then
                            mkota(gbn) = m1.ToString
                        Else
                            mkota(gbn) = mkota(gbn) + "+" + m1.ToString
                        End If

                End Select
            Else
                ' A negative fraction supplies its own "-". A positive fraction gets a "+" only
                ' when it is not the first thing in the answer.
                If m1 < 0 Then
                    stb2 = "-"
                Else
                    stb2 = "+"
                End If
                Select Case m1
                    Case Is < 0
                        mkota(gbn) = mkota(gbn) + stb2 + "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                    Case Is = 0
                        If mkota(gbn) = "" Then
                            mkota(gbn) = "0"
                        Else
                            mkota(gbn) = mkota(gbn)
                        End If
                    Case Is > 0
                        If mkota(gbn) = "" Then
                            mkota(gbn) = "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                        Else
                            mkota(gbn) = mkota(gbn) + stb2 + "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                        End If
                End Select
            End If



            ' If the constant's reduced numerator or denominator reaches 100, the attempt is
            ' dropped without advancing gbn and the outer Do starts over. The monst and mkota
            ' entries for this slot are then rebuilt.
            If Math.Abs(m1) < 100 And m2 < 100 Then

                '図形のための新しい式の生成
                '左の分数
                m1 = p1 * a1
                ' The expansion step multiplies p1 into the first x fraction and reduces the
                ' result. Example: p1 = 2 with 1/2 gives 1/1, which is written as just the letter.
                m2 = a2
                hp = 1
                For i1 = 1 To 20
                    If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                        hp = i1
                    End If
                Next
                m1 = m1 / hp
                m2 = m2 / hp
                If m2 = 1 Then
                    Select Case m1
                        Case Is < -1
                            st8 = m1.ToString + stb1
                        Case Is = -1
                            st8 = "-" + stb1
                        Case Is = 1
                            st8 = stb1
                        Case Is > 1
                            st8 = m1.ToString + stb1
                    End Select
                Else
                    If m1 < 0 Then
                        st8 = "-#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#" + stb1
                    Else
                        st8 = "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#" + stb1
                    End If
                End If
                ' This overwrites a1 and a2 with the distributed term. That only works because the
                ' answer was already computed from the undistributed fractions, so this block must
                ' stay after that computation.
                a1 = m1
                a2 = m2

                '右の分数
                m1 = p2 * a3
                ' This is p2 times the second x fraction. It always gets a sign because it follows
                ' st8 in the expanded line.
                m2 = a4
                hp = 1
                For i1 = 1 To 20
                    If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                        hp = i1
                    End If
                Next
                m1 = m1 / hp
                m2 = m2 / hp
                If m2 = 1 Then
                    Select Case m1
                        Case Is < -1
                            st9 = m1.ToString + stb1
                        Case Is = -1
                            st9 = "-" + stb1
                        Case Is = 1
                            st9 = "+" + stb1
                        Case Is > 1
                            st9 = "+" + m1.ToString + stb1
                    End Select
                Else
                    If m1 < 0 Then
                        st9 = "-#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#" + stb1
                    Else
                        st9 = "+#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#" + stb1
                    End If
                End If
                a3 = m1
                a4 = m2

                '中の左の未定数
                m1 = p1 * i2
                ' This is p1 times the first constant. It is always signed, including a "+" for
                ' positive values.
                m2 = i3
                hp = 1
                For i1 = 1 To 20
                    If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                        hp = i1
                    End If
                Next
                m1 = m1 / hp
                m2 = m2 / hp
                If m2 = 1 Then
                    If m1 < 0 Then
                        sta10 = m1.ToString
                    Else
                        sta10 = "+" + m1.ToString
                    End If
                Else
                    If m1 < 0 Then
                        sta10 = "-#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                    Else
                        sta10 = "+#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                    End If
                End If
                i2 = m1
                i3 = m2


                '中の右の未定数
                m1 = p2 * i

                ' This is p2 times the second constant. It is stored back into i and i4 for the
                ' grouping step.
                m2 = i4
                hp = 1
                For i1 = 1 To 20
                    If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                        hp = i1
                    End If
                Next
                m1 = m1 / hp
                m2 = m2 / hp
                If m2 = 1 Then
                    If m1 < 0 Then
                        sta11 = m1.ToString
                    Else
                        sta11 = "+" + m1.ToString
                    End If
                Else
                    If m1 < 0 Then
                        sta11 = "-#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                    Else
                        sta11 = "+#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                    End If
                End If
                i = m1
                i4 = m2

                '新しい式の生成ここまで
                stkota(gbn) = st8 + st9 + sta10 + sta11

                '通分するための数の設定
                gbns = Smallbai(a2, a4)
                ' When gbns is 1, the two x terms are written as "(a1+a3)" followed by the letter.
                ' A negative a3 supplies its own "-" as the operator.
                If gbns = 1 Then
                    If a3 < 0 Then
                        st8 = "(" + a1.ToString + a3.ToString + ")" + stb1
                    Else
                        st8 = "(" + a1.ToString + "+" + a3.ToString + ")" + stb1
                    End If

                Else
                    ' Otherwise both terms go over one fraction bar, with "+" inserted only when
                    ' the scaled second numerator is not negative. Example: a2 = 2, a4 = 3, gbns =
                    ' 6, a1 = 1, a3 = -1 gives "#3-2/6#x".
                    If a3 * gbns / a4 < 0 Then
                        st8 = "#" + (a1 * gbns / a2).ToString + (a3 * gbns / a4).ToString + "/" + gbns.ToString + "#" + stb1
                    Else
                        st8 = "#" + (a1 * gbns / a2).ToString + "+" + (a3 * gbns / a4).ToString + "/" + gbns.ToString + "#" + stb1
                    End If
                End If

                ' The two constants are combined the same way using i3 and i4. This part always
                ' starts with a sign because it follows the x part.
                gbnb = Smallbai(i3, i4)
                If gbnb = 1 Then
                    If i2 < 0 Then
                        sta10 = i2.ToString
                    Else
                        sta10 = "+" + i2.ToString
                    End If
                    If i < 0 Then
                        sta10 = sta10 + i.ToString
                    Else
                        sta10 = sta10 + "+" + i.ToString
                    End If
                Else
                    If i * gbnb / i4 < 0 Then
                        sta10 = "+#" + (i2 * gbnb / i3).ToString + (i * gbnb / i4).ToString + "/" + gbnb.ToString + "#"
                    Else
                        sta10 = "+#" + (i2 * gbnb / i3).ToString + "+" + (i * gbnb / i4).ToString + "/" + gbnb.ToString + "#"
                    End If
                End If
                ' Each question fills three working slots: the expanded form at gbn, the grouped
                ' form at gbn + 10, and the final answer at gbn + 20. Indices 1 to 30 are used in
                ' all.
                stkota(gbn + 10) = st8 + sta10
                stkota(gbn + 20) = mkota(gbn)
                gbn = gbn + 1


                ' Ten accepted questions end the outer loop.
                If gbn > 10 Then
                    Exit Do
                End If
            End If

        Loop

        ' The heading is drawn at the origin in size 15. Each question goes on its own row 55
        ' units apart starting at y = 55, so question 10 sits at y = 550, in size 25.
        Gyou2(0, 0, monst(0), 15)
        For i1 = 1 To 10
            ' With RadioButton5 checked, each row also shows the answer after "=".
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i1 - 1) + 55, "(" + i1.ToString + ") " + monst(i1) + "=" + mkota(i1), 25)
            Else
                Gyou2(0, 55 * (i1 - 1) + 55, "(" + i1.ToString + ") " + monst(i1), 25)
            End If
        Next

        ' Assigning img to the picture box is what makes the finished drawing appear.
        PictureBox1.Image = img

    End Sub

    Public Sub Mon10()
        ' The setup matches Mon9 except that only miti(1) is set before the area is whitened.
        syoki()
        miti(1) = 1
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)
        monst(0) = "次の計算をしなさい。"
        Dim a1, a2, a3, a4, e1, e2, e3, e4, t1, t2, bb1, bb2 As Integer
        Dim m1, m2, i1, hp As Integer
        Dim p1, gbn, gbns As Integer
        Dim st1, st2, st3, st4, stb1, stb2, sta3, sta4 As String
        stb1 = ""
        st1 = ""
        st2 = ""
        st3 = ""
        st4 = ""
        sta3 = ""
        sta4 = ""


        ' As in Mon9, gbn advances only for accepted attempts.
        gbn = 1

        ' Loop 1 ends only through the Exit Do after ten accepted questions. An attempt whose
        ' constant part is too large is discarded at the If below.
        Do 'ループ1
            ' Loop 2 regenerates everything until the answer's reduced x coefficient has an
            ' absolute numerator and a denominator below 100.
            Do 'ループ2
                ' The letter is picked the same way as in Mon9, with "x" on six chances in ten.
                p1 = rnd.Next(0, 10)
                If p1 >= 0 And p1 <= 5 Then
                    stb1 = "x"
                ElseIf p1 = 6 Then
                    stb1 = "a"
                ElseIf p1 = 7 Then
                    stb1 = "b"
                ElseIf p1 = 8 Then
                    stb1 = "ab"
                ElseIf p1 = 9 Then
                    stb1 = "x^"
                End If

                ' Inner terms are plain integers, each ±1 to ±9. a1 and a3 are the first bracket's
                ' x coefficient and constant; a2 and a4 are the second bracket's.
                a1 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    a1 = a1 * -1
                Else
                    a1 = a1
                End If
                Select Case a1
                    Case Is < -1
                        st1 = a1.ToString + stb1
                    Case Is = -1
                        st1 = "-" + stb1
                    Case Is = 1
                        st1 = stb1
                    Case Is > 1
                        st1 = a1.ToString + stb1
                End Select

                a2 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    a2 = a2 * -1
                Else
                    a2 = a2
                End If
                Select Case a2
                    Case Is < -1
                        st3 = a2.ToString + stb1
                    Case Is = -1
                        st3 = "-" + stb1
                    Case Is = 1
                        st3 = stb1
                    Case Is > 1
                        st3 = a2.ToString + stb1
                End Select

                a3 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    a3 = a3 * -1
                Else
                    a3 = a3
                End If
                ' Constants follow the x term inside their bracket, so they always carry a sign.
                If a3 < 0 Then
                    st2 = a3.ToString
                Else
                    st2 = "+" + a3.ToString
                End If

                a4 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    a4 = a4 * -1
                Else
                    a4 = a4
                End If
                If a4 < 0 Then
                    st4 = a4.ToString
                Else
                    st4 = "+" + a4.ToString
                End If


                ' e1/e2 is the first multiplier, reduced with the 1-to-20 divisor search. It
                ' starts the expression, so it has no "+", 1 vanishes and -1 becomes "-".
                e1 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    e1 = e1 * -1
                End If
                e2 = rnd.Next(1, 10)
                m1 = e1
                m2 = e2
                hp = 1
                For i1 = 1 To 20
                    If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                        hp = i1
                    End If
                Next
                m1 = m1 / hp
                m2 = m2 / hp
                If m2 = 1 Then
                    Select Case m1
                        Case Is < -1
                            sta3 = m1.ToString
                        Case Is = -1
                            sta3 = "-"
                        Case Is = 1
                            sta3 = ""
                        Case Is > 0
                            sta3 = m1.ToString
                    End Select
                Else
                    If m1 < 0 Then
                        stb2 = "-"
                    Else
                        stb2 = ""
                    End If
                    sta3 = stb2 + "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                End If

                e1 = m1
                e2 = m2

                ' e3/e4 is the second multiplier and sits between the brackets, so it is always
                ' signed: 1 becomes "+".
                e3 = rnd.Next(1, 10)
                If rnd.Next(0, 2) < 1 Then
                    e3 = e3 * -1
                End If
                e4 = rnd.Next(1, 10)
                m1 = e3
                m2 = e4
                hp = 1
                For i1 = 1 To 20
                    If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                        hp = i1
                    End If
                Next
                m1 = m1 / hp
                m2 = m2 / hp
                If m2 = 1 Then
                    Select Case m1
                        Case Is < -1
                            sta4 = m1.ToString
                        Case Is = -1
                            sta4 = "-"
                        Case Is = 1
                            sta4 = "+"
                        Case Is > 0
                            sta4 = "+" + m1.ToString
                    End Select
                Else
                    If m1 < 0 Then
                        stb2 = "-"
                    Else
                        stb2 = "+"
                    End If
                    sta4 = stb2 + "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                End If
                e3 = m1
                e4 = m2


                ' The brackets are always plain parentheses because the inner terms are integers.
                ' There is no sg8-style check here, so both multipliers may come out whole.
                monst(gbn) = sta3 + "(" + st1 + st2 + ")" + sta4 + "(" + st3 + st4 + ")"

                ' The x coefficient is e1/e2·a1 + e3/e4·a2 over e2·e4. Example: e1/e2 = 1/2, a1 =
                ' 3, e3/e4 = -2/3, a2 = 1 gives 9 - 4 = 5 over 6, i.e. 5/6.
                m1 = e1 * a1 * e4 + e3 * a2 * e2
                m2 = e2 * e4
                If m2 < 0 Then
                    m1 = m1 * -1
                    m2 = m2 * -1
                End If
                ' When m1 is 0, m2 itself is the largest divisor found, so zero reduces to 0/1.
                hp = 1
                For i1 = 1 To 100
                    If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                        hp = i1
                    End If
                Next
                m1 = m1 / hp
                m2 = m2 / hp
            Loop Until Math.Abs(m1) < 100 And m2 < 100

            ' The x part of the answer is built exactly as in Mon9, left empty for a zero
            ' coefficient.
            If m2 = 1 Then
                Select Case m1
                    Case Is < -1
                        mkota(gbn) = m1.ToString + stb1
                    Case Is = -1
                        mkota(gbn) = "-" + stb1
                    Case Is = 0
                        mkota(gbn) = ""
                    Case Is = 1
                        mkota(gbn) = stb1
                    Case Is > 1
                        mkota(gbn) = m1.ToString + stb1
                End Select
            Else
                If m1 < 0 Then
                    stb2 = "-"
                Else
                    stb2 = ""
                End If
                mkota(gbn) = stb2 + "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#" + stb1
                If m1 = 0 Then
                    mkota(gbn) = ""
                End If
            End If

            ' The constant is e1/e2·a3 + e3/e4·a4. Continuing the example with a3 = -4 and a4 = 5:
            ' -12 - 20 = -32 over 6 reduces to -16/3, and the answer becomes "#5/6#x-#16/3#".
            m1 = e1 * a3 * e4 + e3 * a4 * e2
            m2 = e2 * e4
            If m2 < 0 Then
                m1 = m1 * -1
                m2 = m2 * -1
            End If
            hp = 1
            For i1 = 1 To 100
                If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                    hp = i1
                End If
            Next
            m1 = m1 / hp
            m2 = m2 / hp

            ' Only when the constant also stays below 100 is the question completed. Otherwise
            ' mkota(gbn) keeps just the x part until the next attempt overwrites it.
            If Math.Abs(m1) < 100 And m2 < 100 Then
                ' The constant is appended with the same rules as Mon9: "+" only after an existing
                ' x part, and "0" only when both parts are zero.
                If m2 = 1 Then
                    Select Case m1
                        Case Is < 0
                            mkota(gbn) = mkota(gbn) + m1.ToString
                        Case Is = 0
                            If mkota(gbn) = "" Then
                                mkota(gbn) = "0"
                            Else
                                mkota(gbn) = mkota(gbn)
                            End If
                        Case Is > 0
                            If mkota(gbn) = "" Then
                                mkota(gbn) = m1.ToString
                            Else
                                mkota(gbn) = mkota(gbn) + "+" + m1.ToString
                            End If
                    End Select
                Else
                    If m1 < 0 Then
                        stb2 = "-"
                    Else
                        stb2 = "+"
                    End If
                    Select Case m1
                        Case Is < 0
                            mkota(gbn) = mkota(gbn) + stb2 + "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                        Case Is = 0
                            If mkota(gbn) = "" Then
                                mkota(gbn) = "0"
                            Else
                                mkota(gbn) = mkota(gbn)
                            End If
                        Case Is > 0
                            If mkota(gbn) = "" Then
                                mkota(gbn) = "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                            Else
                                mkota(gbn) = mkota(gbn) + stb2 + "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                            End If
                    End Select
                End If

                '図形のための新しい式の生成

                m1 = e1 * a1 ' 中の最初の分数の左の分数
                ' The expansion step multiplies e1/e2 into a1 and reduces the result. Example: 1/2
                ' times 3 gives "#3/2#x". a1 and t1 then hold that term's numerator and
                ' denominator.
                m2 = e2
                hp = 1
                For i1 = 1 To 20
                    If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                        hp = i1
                    End If
                Next
                m1 = m1 / hp
                m2 = m2 / hp
                If m2 = 1 Then
                    Select Case m1
                        Case Is < -1
                            st1 = m1.ToString + stb1
                        Case Is = -1
                            st1 = "-" + stb1
                        Case Is = 1
                            st1 = stb1
                        Case Is > 1
                            st1 = m1.ToString + stb1
                    End Select
                Else
                    If m1 < 0 Then
                        st1 = "-#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#" + stb1
                    Else
                        st1 = "#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#" + stb1
                    End If
                End If
                ' a1 is overwritten only after the answer has been computed from the original
                ' inner terms, so this order must be kept.
                a1 = m1
                t1 = m2

                m1 = e1 * a3 ' 中の最初の分数の右の分数
                ' This is e1/e2 times the first constant, always signed. Its reduced form goes
                ' into a3 and t2.
                m2 = e2
                hp = 1
                For i1 = 1 To 20
                    If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                        hp = i1
                    End If
                Next
                m1 = m1 / hp
                m2 = m2 / hp
                If m2 = 1 Then
                    If m1 < 0 Then
                        st2 = m1.ToString
                    Else
                        st2 = "+" + m1.ToString
                    End If
                Else
                    If m1 < 0 Then
                        st2 = "-#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                    Else
                        st2 = "+#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                    End If
                End If
                a3 = m1
                t2 = m2

                m1 = e3 * a2 '2番目の分数の左の分数
                ' This is e3/e4 times a2, the second x term, written with a sign. It is kept in a2
                ' and bb1.
                m2 = e4
                hp = 1
                For i1 = 1 To 20
                    If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                        hp = i1
                    End If
                Next
                m1 = m1 / hp
                m2 = m2 / hp
                If m2 = 1 Then
                    Select Case m1
                        Case Is < -1
                            st3 = m1.ToString + stb1
                        Case Is = -1
                            st3 = "-" + stb1
                        Case Is = 1
                            st3 = "+" + stb1
                        Case Is > 1
                            st3 = "+" + m1.ToString + stb1
                    End Select
                Else
                    If m1 < 0 Then
                        st3 = "-#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#" + stb1
                    Else
                        st3 = "+#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#" + stb1
                    End If
                End If
                a2 = m1
                bb1 = m2

                m1 = e3 * a4 ' 2番目の右の分数
                ' This is e3/e4 times a4, the second constant. It is kept in a4 and bb2.
                m2 = e4
                hp = 1
                For i1 = 1 To 20
                    If m1 Mod i1 = 0 And m2 Mod i1 = 0 Then
                        hp = i1
                    End If
                Next
                m1 = m1 / hp
                m2 = m2 / hp
                If m2 = 1 Then
                    If m1 < 0 Then
                        st4 = m1.ToString
                    Else
                        st4 = "+" + m1.ToString
                    End If
                Else
                    If m1 < 0 Then
                        st4 = "-#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                    Else
                        st4 = "+#" + Math.Abs(m1).ToString + "/" + m2.ToString + "#"
                    End If
                End If
                a4 = m1
                bb2 = m2

                ' The expanded line is reordered as first x term, second x term, first constant,
                ' second constant so that like terms are adjacent.
                stkota(gbn) = st1 + st3 + st2 + st4

                '通分するための数の設定
                gbns = Smallbai(t1, bb1)
                ' Smallbai(t1, bb1) serves as the common denominator for the x terms. A value of 1
                ' means both are whole, giving "(a1+a2)" followed by the letter.
                If gbns = 1 Then
                    If a2 < 0 Then
                        st1 = "(" + a1.ToString + a2.ToString + ")" + stb1
                    Else
                        st1 = "(" + a1.ToString + "+" + a2.ToString + ")" + stb1
                    End If

                Else
                    ' Each numerator is scaled by gbns over its own denominator. Example: t1 = 2,
                    ' bb1 = 3, gbns = 6, a1 = 3, a2 = -2 gives "#9-4/6#x".
                    If a2 * gbns / bb1 < 0 Then
                        st1 = "#" + (a1 * gbns / t1).ToString + (a2 * gbns / bb1).ToString + "/" + gbns.ToString + "#" + stb1
                    Else
                        st1 = "#" + (a1 * gbns / t1).ToString + "+" + (a2 * gbns / bb1).ToString + "/" + gbns.ToString + "#" + stb1
                    End If
                End If

                ' gbns is reused for the constants, and this part always begins with a sign
                ' because it follows the x part.
                gbns = Smallbai(t2, bb2)
                If gbns = 1 Then
                    If a3 < 0 Then
                        st2 = a3.ToString
                    Else
                        st2 = "+" + a3.ToString
                    End If
                    If a4 < 0 Then
                        st2 = st2 + a4.ToString
                    Else
                        st2 = st2 + "+" + a4.ToString
                    End If
                Else
                    If a4 * gbns / bb2 < 0 Then
                        st2 = "+#" + (a3 * gbns / t2).ToString + (a4 * gbns / bb2).ToString + "/" + gbns.ToString + "#"
                    Else
                        st2 = "+#" + (a3 * gbns / t2).ToString + "+" + (a4 * gbns / bb2).ToString + "/" + gbns.ToString + "#"
                    End If
                End If
                ' As in Mon9, the grouped form goes to gbn + 10 and the final answer to gbn + 20.
                stkota(gbn + 10) = st1 + st2
                stkota(gbn + 20) = mkota(gbn)

                gbn = gbn + 1

                ' Leaving after slot 10 keeps every drawn row backed by an accepted question.
                If gbn > 10 Then
                    Exit Do
                End If
            End If

        Loop

        ' The layout and the RadioButton5 answer toggle are the same as in Mon9.
        Gyou2(0, 0, monst(0), 15)
        For i1 = 1 To 10
            If RadioButton5.Checked = True Then
                Gyou2(0, 55 * (i1 - 1) + 55, "(" + i1.ToString + ") " + monst(i1) + "=" + mkota(i1), 25)
            Else
                Gyou2(0, 55 * (i1 - 1) + 55, "(" + i1.ToString + ") " + monst(i1), 25)
            End If
        Next
        ' Showing img in the picture box makes the new worksheet visible.
        PictureBox1.Image = img
    End Sub

End Class
