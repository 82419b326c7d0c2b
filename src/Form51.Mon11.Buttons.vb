' Builds randomized problems that simplify a sum of two fraction multiples of linear brackets, and
' handles the form's buttons. Mon11 fills shared arrays: monst for problem text, mkota for final
' answers, and stkota for step-by-step working. It then draws the problems into img through Gyou2
' and shows img in PictureBox1. Most buttons rerun a Mon generator. Other buttons copy monst,
' mkota, miti and stkota into mondai, monkotas, moniti and monstkota, then close and reopen
' another form, so that copy must happen before each Show.
Partial Public Class Form51
    ''' <summary>
    ''' Regenerates all ten problems, keeping each one's problem text, answer and working steps
    ''' under the same index c from 1 to 10.
    ''' </summary>
    Public Sub Mon11()
        ' Runs syoki before any array is written, then blanks the 600 by 610 area that the rows
        ' are drawn into.
        syoki()
        miti(1) = 1
        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        ' Slot 0 holds the heading line, drawn above the numbered problems.
        monst(0) = "次の計算をしなさい。"

        Dim kari As Integer
        Dim so1, so2, so4 As Integer
        Dim At1, Bt1, Ct1, Dt1 As Integer
        Dim gc1, gc2, gc3, Ga1, Gb1, hu As Integer
        Dim Ha As Integer
        Dim He As Boolean
        Dim A1, B1, C1, D1 As String
        Dim Y1, Y2, Y3, Y4, Y5 As String
        Dim YA As String
        Dim A, B As Boolean
        A = False
        B = False
        He = False
        Y1 = ""
        A1 = ""
        B1 = ""
        C1 = ""
        D1 = ""
        Y2 = ""
        Y3 = ""
        Y4 = ""
        Y5 = ""
        Dim c As Integer = 1

        ' c counts accepted problems. A rejected candidate just loops again without advancing c,
        ' and the loop exits after the tenth is stored.
        While True
            ' Values 0 to 5 pick x, so x is used about six times in ten; 6 to 9 pick the other
            ' variable texts.
            kari = rnd.Next(0, 10)
            If kari >= 0 And kari <= 5 Then
                Y1 = "x"
            ElseIf kari = 6 Then
                Y1 = "a"
            ElseIf kari = 7 Then
                Y1 = "b"
            ElseIf kari = 8 Then
                Y1 = "ab"
            ElseIf kari = 9 Then
                Y1 = "x^"
            End If

            ' Bracket coefficients are 1 to 9 with a random sign, so they are never zero.
            At1 = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then
                At1 = -1 * At1

            Else
                At1 = At1

            End If

            ' A coefficient of ±1 drops its digit. For example, -1 with x gives "-x", 1 gives "x"
            ' and -4 gives "-4x".
            Select Case At1
                Case Is < -1
                    A1 = At1.ToString & Y1
                Case -1
                    A1 = "-" & Y1
                Case 1
                    A1 = Y1
                Case Is > 1
                    A1 = At1.ToString & Y1
            End Select

            Bt1 = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then
                Bt1 = -1 * Bt1

            Else
                Bt1 = Bt1

            End If

            Select Case Bt1
                Case Is < -1
                    B1 = Bt1.ToString & Y1
                Case -1
                    B1 = "-" & Y1
                Case 1
                    B1 = Y1
                Case Is > 1
                    B1 = Bt1.ToString & Y1
            End Select

            Ct1 = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then
                Ct1 = -1 * Ct1

            Else
                Ct1 = Ct1

            End If
            ' Constants always carry an explicit sign so they can be appended after the variable
            ' term, e.g. 4 becomes "+4" and -7 stays "-7".
            If Ct1 < 0 Then
                C1 = Ct1.ToString
            Else
                C1 = "+" & Ct1.ToString
            End If

            Dt1 = rnd.Next(1, 10)
            If rnd.Next(0, 2) < 1 Then
                Dt1 = -1 * Dt1

            Else
                Dt1 = Dt1

            End If
            If Dt1 < 0 Then
                D1 = Dt1.ToString
            Else
                D1 = "+" & Dt1.ToString
            End If

            ' Picks two multiplier fractions, numerators ±1 to 6 over denominators 1 to 6, and
            ' repeats while both reduce to whole numbers. This guarantees at least one fractional
            ' multiplier.
            Do
                gc1 = rnd.Next(1, 7)
                If rnd.Next(0, 2) < 1 Then
                    gc1 = -1 * gc1
                End If
                gc2 = rnd.Next(1, 7)

                so1 = gc1
                so2 = gc2
                Ha = 1
                ' Keeps the largest gc3 up to 20 that divides both parts. That is their greatest
                ' common divisor, since both are at most 6 in size; e.g. -4/6 gives Ha=2, so the
                ' fraction becomes -2/3.
                For gc3 = 1 To 20
                    If so1 Mod gc3 = 0 And so2 Mod gc3 = 0 Then
                        Ha = gc3
                    End If
                Next
                ' Ha divides both values exactly, so these divisions lose nothing.
                so1 = so1 / Ha

                so2 = so2 / Ha
                If so2 = 1 Then

                    He = True
                Else
                    He = False
                End If

                ' A whole-number multiplier is shown bare, with 1 as nothing and -1 as "-". A
                ' fraction is wrapped in # marks with its sign outside, e.g. -2/3 becomes
                ' "-#2/3#".
                If so2 = 1 Then

                    Select Case so1
                        Case Is < -1
                            Y2 = so1.ToString
                        Case -1
                            Y2 = "-"
                        Case 1
                            Y2 = ""
                        Case Is > 0
                            Y2 = so1.ToString
                    End Select
                Else

                    If so1 < 0 Then
                        YA = "-"
                    Else
                        YA = ""
                    End If
                    Y2 = YA & "#" & Math.Abs(so1).ToString & "/" & so2.ToString & "#"
                End If

                ' Saves the reduced first multiplier in gc1/gc2 before so1/so2 are reused for the
                ' second one.
                gc1 = so1
                gc2 = so2
                Ga1 = rnd.Next(1, 7)
                If rnd.Next(0, 2) < 1 Then
                    Ga1 = -1 * Ga1
                End If
                Gb1 = rnd.Next(1, 7)
                so1 = Ga1
                so2 = Gb1
                Ha = 1
                For gc3 = 1 To 20
                    If so1 Mod gc3 = 0 And so2 Mod gc3 = 0 Then
                        Ha = gc3
                    End If
                Next
                so1 = so1 / Ha
                so2 = so2 / Ha

                If so2 = 1 Then
                    A = True
                Else
                    A = False
                End If
                If He And A Then
                    B = True
                Else
                    B = False
                End If
            Loop While B

            ' The second multiplier always has a leading sign because it follows the first
            ' bracket, e.g. 1 gives "+", -1 gives "-" and 3/4 gives "+#3/4#".
            If so2 = 1 Then

                Select Case so1
                    Case Is < -1
                        Y4 = so1.ToString
                    Case -1
                        Y4 = "-"
                    Case 1
                        Y4 = "+"
                    Case Is > 0
                        Y4 = "+" & so1.ToString
                End Select
            Else

                If so1 < 0 Then
                    YA = "-"
                Else
                    YA = "+"
                End If
                Y4 = YA & "#" & Math.Abs(so1).ToString & "/" & so2.ToString & "#"
            End If
            ' From here Ga1/Gb1 hold the reduced second multiplier, used by both the answer and
            ' the working steps.
            Ga1 = so1
            Gb1 = so2

            ' For example, multipliers 1/2 and 1/3 give "#1/2#(2x+3)+#1/3#(x-3)".
            monst(c) = Y2 & "(" & A1 & C1 & ")" & Y4 & "(" & B1 & D1 & ")"

            ' Puts both terms over the common denominator gc2*Gb1. With 1/2, 1/3, At1=2, Ct1=3,
            ' Bt1=1 and Dt1=-3, this gives so1=6+2=8, so2=9-6=3 and so4=6.
            so1 = gc1 * At1 * Gb1 + Ga1 * Bt1 * gc2
            so2 = gc1 * Ct1 * Gb1 + Ga1 * Dt1 * gc2
            so4 = gc2 * Gb1
            ' Both denominators are at least 1, so so4 is positive here. The branch would move a
            ' negative sign into both numerators.
            If so4 < 0 Then
                so1 = -1 * so1
                so4 = -1 * so4
                so2 = -1 * so2
            End If

            ' Divides the x numerator, constant numerator and denominator by their largest common
            ' divisor up to 1000. When both numerators are 0, every gc3 divides them, so so4
            ' reduces to 1 and the answer becomes "0".
            Ha = 1
            For gc3 = 1 To 1000
                If so1 Mod gc3 = 0 And so4 Mod gc3 = 0 And so2 Mod gc3 = 0 Then
                    Ha = gc3
                End If
            Next
            so1 = so1 / Ha
            so2 = so2 / Ha
            so4 = so4 / Ha
            ' Whole-number answer. For example, so1=3 and so2=-2 give "3x-2"; so1=0 leaves only
            ' the constant, and both zero give "0".
            If so4 = 1 Then
                Select Case so1
                    Case Is < -1
                        mkota(c) = so1.ToString & Y1
                    Case -1
                        mkota(c) = "-" & Y1
                    Case 0
                        mkota(c) = ""
                    Case 1
                        mkota(c) = Y1
                    Case Is > 1
                        mkota(c) = so1.ToString & Y1
                End Select
                Select Case so2
                    Case Is < 0
                        mkota(c) = mkota(c) & so2.ToString
                    Case 0
                        If mkota(c) = "" Then
                            mkota(c) = "0"
                        Else
                            mkota(c) = mkota(c)
                        End If
                    Case Is > 0

                        mkota(c) = mkota(c) & If(mkota(c) = "", "", "+") & so2.ToString
                End Select
            Else

                ' Fractional answer. The signed constant is built first, then the x term is put in
                ' front of it under one fraction bar, e.g. 8, 3 and 6 give "#8x+3/6#".
                Select Case so2
                    Case Is < 0
                        mkota(c) = so2.ToString
                    Case 0
                        mkota(c) = ""
                    Case Is > 0
                        mkota(c) = "+" & so2.ToString
                End Select
                If so1 < 0 Then
                    YA = "-"
                Else
                    YA = ""
                End If
                ' A lone x term puts its minus outside the fraction ("-#5x/6#"). With a constant,
                ' the sign stays inside the numerator.
                Select Case so1
                    Case Is < -1
                        If mkota(c) = "" Then
                            mkota(c) = YA & "#" & Math.Abs(so1).ToString & Y1 & "/" & so4.ToString & "#"

                        Else
                            mkota(c) = "#" & so1.ToString & Y1 & mkota(c) & "/" & so4.ToString & "#"
                        End If
                    Case -1
                        If mkota(c) = "" Then
                            mkota(c) = "-#" & Y1 & "/" & so4.ToString & "#"

                        Else
                            mkota(c) = "#-" & Y1 & mkota(c) & "/" & so4.ToString & "#"
                        End If
                    ' With no x term, mkota holds the signed constant text, and its numeric value
                    ' decides whether the minus goes outside, e.g. "-3" over 4 becomes "-#3/4#".
                    Case 0
                        If mkota(c) = "" Then
                            mkota(c) = "0"
                        Else
                            If mkota(c) < 0 Then
                                mkota(c) = "-#" & Math.Abs(so2).ToString & "/" & so4.ToString & "#"
                            Else
                                mkota(c) = "#" & Math.Abs(so2).ToString & "/" & so4.ToString & "#"
                            End If

                        End If
                    Case 1
                        mkota(c) = "#" & Y1 & mkota(c) & "/" & so4.ToString & "#"
                    Case Is > 1
                        mkota(c) = "#" & so1.ToString & Y1 & mkota(c) & "/" & so4.ToString & "#"
                End Select

            End If
            ' Candidates whose reduced x numerator reaches 100 in size are dropped and regenerated
            ' without using up an index.
            If Math.Abs(so1) < 100 Then

                ' hu, from Smallbai of the two denominators, becomes the single denominator of the
                ' working steps. Each multiplier is rescaled as numerator*hu/denominator; "/"
                ' gives a Double here.
                hu = Smallbai(gc2, Gb1)

                ' Formats the rescaled first multiplier with the same ±1 rules as Y2.
                Select Case gc1 * hu / gc2
                    Case Is < -1
                        Y3 = (gc1 * hu / gc2).ToString
                    Case -1
                        Y3 = "-"
                    Case 1
                        Y3 = ""
                    Case Is > 1
                        Y3 = (gc1 * hu / gc2).ToString

                End Select

                ' The rescaled second multiplier always gets a sign, because it follows the first
                ' bracket.
                Select Case Ga1 * hu / Gb1
                    Case Is < -1
                        Y5 = (Ga1 * hu / Gb1).ToString
                    Case -1
                        Y5 = "-"
                    Case 1
                        Y5 = "+"
                    Case Is > 1
                        Y5 = "+" & (Ga1 * hu / Gb1).ToString

                End Select
                ' First working step: both brackets, with rescaled multipliers, over hu.
                stkota(c) = "#" & Y3 & "(" & A1 & C1 & ")" & Y5 & "(" & B1 & D1 & ")/" & hu.ToString & "#"

                ' Second step expands the brackets. The x coefficient is always written as a
                ' number, and each constant gets "+" unless it is negative.
                If gc1 * hu / gc2 * Ct1 < 0 Then
                    Y3 = (gc1 * hu / gc2 * At1).ToString & Y1 & (gc1 * hu / gc2 * Ct1).ToString
                Else
                    Y3 = (gc1 * hu / gc2 * At1).ToString & Y1 & "+" & (gc1 * hu / gc2 * Ct1).ToString
                End If

                If Ga1 * hu / Gb1 * Bt1 < 0 Then
                    Y5 = (Ga1 * hu / Gb1 * Bt1).ToString & Y1
                Else
                    Y5 = "+" & (Ga1 * hu / Gb1 * Bt1).ToString & Y1
                End If

                If Ga1 * hu / Gb1 * Dt1 < 0 Then
                    Y5 = Y5 & (Ga1 * hu / Gb1 * Dt1).ToString
                Else
                    Y5 = Y5 & "+" & (Ga1 * hu / Gb1 * Dt1).ToString
                End If

                ' stkota is laid out in bands: c holds the first step, c+10 the expanded step and
                ' c+20 the final answer.
                stkota(c + 10) = "#" & Y3 & Y5 & "/" & hu.ToString & "#"

                stkota(c + 20) = mkota(c)

                c = c + 1
                If c > 10 Then
                    Exit While
                End If
            End If
        End While

        ' The heading is drawn at y=0 in size 15. Problem rows are spaced 55 pixels apart, from
        ' y=55 to y=550.
        Gyou2(0, 0, monst(0), 15)

        For c = 1 To 10
            ' When RadioButton5 is checked, each row also shows "=" and its answer.
            If RadioButton5.Checked Then
                Gyou2(0, 55 * (c - 1) + 55, "(" & c.ToString & ") " & monst(c) & "=" & mkota(c), 25)
            Else
                Gyou2(0, 55 * (c - 1) + 55, "(" & c.ToString & ") " & monst(c), 25)
            End If
        Next
        ' Assigning img makes PictureBox1 display what was just drawn.
        PictureBox1.Image = img

    End Sub

    ''' <summary>
    ''' Copies the current set into the arrays named mon* before Form52 is opened.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        For c = 0 To 10
            mondai(c) = monst(c)
            monkotas(c) = mkota(c)
            moniti(c) = miti(c)
        Next
        For c = 0 To 100
            monstkota(c) = stkota(c)
        Next
        ' Close followed by Show reopens Form52's default instance after the arrays are filled.
        Form52.Close()

        Form52.Show()
    End Sub

    ''' <summary>
    ''' Same copy as Button10, then reopens Form53.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        For c = 0 To 10
            mondai(c) = monst(c)
            monkotas(c) = mkota(c)
            moniti(c) = miti(c)
        Next
        For c = 0 To 100
            monstkota(c) = stkota(c)
        Next
        Form53.Close()

        Form53.Show()

    End Sub

    ''' <summary>
    ''' Same copy as Button10, then reopens Form54.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        For c = 0 To 10
            mondai(c) = monst(c)
            monkotas(c) = mkota(c)
            moniti(c) = miti(c)
        Next
        For c = 0 To 100
            monstkota(c) = stkota(c)
        Next
        Form54.Close()

        Form54.Show()

    End Sub

    ''' <summary>
    ''' Asks first, then puts the drawn problem image on the clipboard.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Dim btn As DialogResult

        btn = MessageBox.Show("クリックボードにコピーしますか？", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) 'YesNoはボタンの種類

        If btn = DialogResult.Yes Then
            '「はい」を選択した場合
            With PictureBox1
                ' The True argument keeps the image on the clipboard after the program exits. An
                ' empty PictureBox is skipped.
                If Not .Image Is Nothing Then Clipboard.SetDataObject(.Image, True)
            End With
            MessageBox.Show("クリックボードにコピーしました。")

        End If

    End Sub

    ''' <summary>
    ''' Buttons 1 to 9 each rerun the generator whose number they carry.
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
    ''' Button11 runs Mon10.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Mon10()
    End Sub

    ''' <summary>
    ''' Reopens Form55 without copying any arrays first.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click

        Form55.Close()

        Form55.Show()

    End Sub

    ''' <summary>
    ''' Copies only stkota, then redraws the current problems with answers in size 15. It then hides
    ''' itself and selects RadioButton5.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        For c = 0 To 100
            monstkota(c) = stkota(c)

        Next

        g.FillRectangle(Brushes.White, 0, 0, 600, 610)

        Gyou2(0, 0, monst(0), 15)

        For c = 1 To 10

            Gyou2(0, 55 * (c - 1) + 55, "(" & c.ToString & ") " & monst(c) & "=" & mkota(c), 15)
        Next
        PictureBox1.Image = img
        Button12.Hide()
        RadioButton6.Checked = False
        RadioButton5.Checked = True
    End Sub

    ''' <summary>
    ''' Each of TextBox3 to TextBox8 must be empty or hold a whole number from 1 to 10 before Form56
    ''' opens. The first bad box is cleared and focused.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim n As Integer
        If TextBox3.Text <> "" Then
            ' A failed TryParse leaves n at 0, so the range check also rejects it.
            If Not Integer.TryParse(TextBox3.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        End If

        If TextBox4.Text <> "" Then
            If Not Integer.TryParse(TextBox4.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
        End If
        If TextBox5.Text <> "" Then
            If Not Integer.TryParse(TextBox5.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox5.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If
        End If
        If TextBox6.Text <> "" Then
            If Not Integer.TryParse(TextBox6.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox6.Text = ""
                TextBox6.Focus()
                Exit Sub
            End If
        End If
        If TextBox7.Text <> "" Then
            If Not Integer.TryParse(TextBox7.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox7.Text = ""
                TextBox7.Focus()
                Exit Sub
            End If
        End If
        If TextBox8.Text <> "" Then
            If Not Integer.TryParse(TextBox8.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox8.Text = ""
                TextBox8.Focus()
                Exit Sub
            End If
        End If
        ' Copies the same arrays as Button10 before reopening Form56.
        For c = 0 To 10
            mondai(c) = monst(c)
            monkotas(c) = mkota(c)
            moniti(c) = miti(c)
        Next
        For c = 0 To 100
            monstkota(c) = stkota(c)
        Next
        Form56.Close()

        Form56.Show()

    End Sub

    ''' <summary>
    ''' Allows only digits and Backspace when typed. Pasted text is not filtered here, which is why
    ''' the buttons still parse the boxes.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
Handles _
    TextBox8.KeyPress, TextBox7.KeyPress, TextBox6.KeyPress, TextBox5.KeyPress, TextBox4.KeyPress, TextBox3.KeyPress

        '押されたキー　が　0～9でBackSpace以外の時は、イベントをキャンセルする
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks only TextBox3 to TextBox6, with the same 1 to 10 rule, before copying the arrays and
    ''' reopening Form57.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim n As Integer
        If TextBox3.Text <> "" Then
            If Not Integer.TryParse(TextBox3.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        End If

        If TextBox4.Text <> "" Then
            If Not Integer.TryParse(TextBox4.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
        End If
        If TextBox5.Text <> "" Then
            If Not Integer.TryParse(TextBox5.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox5.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If
        End If
        If TextBox6.Text <> "" Then
            If Not Integer.TryParse(TextBox6.Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                TextBox6.Text = ""
                TextBox6.Focus()
                Exit Sub
            End If
        End If
        For c = 0 To 10
            mondai(c) = monst(c)
            monkotas(c) = mkota(c)
            moniti(c) = miti(c)
        Next
        For c = 0 To 100
            monstkota(c) = stkota(c)

        Next
        Form57.Close()

        Form57.Show()

    End Sub

    ''' <summary>
    ''' Generates a new set of ten problems.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Mon11()
    End Sub
End Class
