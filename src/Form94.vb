''' <summary>
''' The print sheet of Form91's mixed quiz.
''' </summary>
Public Class Form94
    Inherits InsatuBase

    Private Sub Form94_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' Despite their names, xx is added to the second (vertical) argument of gyou2 and moves
        ' the answer copy down. yy is added to the first argument and indents answer lines to the
        ' right of their question.
        Dim xx, yy As Integer
        Dim intx, hosuu As Integer
        xx = 1040
        yy = 20
        ' Indices 0 to 120 are copied, so Form91's arrays and the inherited ones must each hold at
        ' least 121 elements. Only indices 0 to 6 are read below, and monkotas is copied but not
        ' read in this method.
        For i = 0 To 120
            mondai(i) = Form91.mondai(i)
            moniti(i) = Form91.moniti(i)
            monstkota0(i) = Form91.monstkota0(i)
            monstkota1(i) = Form91.monstkota1(i)
            monstkota2(i) = Form91.monstkota2(i)
            monkotas(i) = Form91.monkotas(i)
        Next

        ' Midasi receives the state of three option buttons and the text of two text boxes from
        ' Form91, read at load time. It runs before any problem line is passed to gyou2.
        Midasi(Form91.RadioButton1.Checked, Form91.RadioButton40.Checked, Form91.TextBox8.Text, Form91.TextBox7.Text, Form91.RadioButton3.Checked)

        ' Index 0 carries the instruction heading ("Calculate the following."), replacing the
        ' copied value, while problems sit at 1 to 6. This text is also the heading that remains
        ' when no later Select Case matches.
        mondai(0) = "次の計算をしなさい。"
        ' Eqnum 0 is the all-calculation layout. It is tested before either moniti pattern, so
        ' those patterns only matter when Eqnum is not 0.
        If Form91.Eqnum = 0 Then
            gyou2(0, 90, mondai(0), 20)
            ' Two columns: odd problems at x 0, even at x 650, and each odd/even pair shares a
            ' row. For i = 1 and 2 the second argument is 125+125-100 = 150 and 250-100 = 150; for
            ' 3 and 4 it is 400, and for 5 and 6 it is 650, so rows are 250 apart. StrConv turns
            ' the label number into full-width digits.
            For i = 1 To 6
                If i Mod 2 = 0 Then
                    gyou2(650, 125 * i - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                Else
                    gyou2(0, 125 * i + 125 - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                End If
            Next
            ' The answer copy repeats the same grid with 1040 added to every vertical position,
            ' using size 35 instead of 30.
            xx = 1040
            yy = 70
            gyou2(0, 90 + xx, mondai(0), 20)
            For i = 1 To 6
                If i Mod 2 = 0 Then
                    gyou2(650, 125 * i + xx - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 35)
                    ' Up to three working lines follow each problem at 50, 100 and 150 below its
                    ' question row, each prefixed with "=" and indented by yy = 70. An empty
                    ' string skips only its own line, and the later lines keep their fixed
                    ' positions.
                    If Not monstkota0(i) = "" Then gyou2(yy + 650, 125 * i + xx - 100 + 50, "=" + monstkota0(i), 35)
                    If Not monstkota1(i) = "" Then gyou2(yy + 650, 125 * i + xx + 50 - 100 + 50, "=" + monstkota1(i), 35)
                    If Not monstkota2(i) = "" Then gyou2(yy + 650, 125 * i + xx + 100 - 100 + 50, "=" + monstkota2(i), 35)
                Else
                    gyou2(0, 125 * i + 125 + xx - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 35)
                    If Not monstkota0(i) = "" Then gyou2(yy, 125 * i + 125 + xx - 100 + 50, "=" + monstkota0(i), 35)
                    If Not monstkota1(i) = "" Then gyou2(yy, 125 * i + 125 + xx + 50 - 100 + 50, "=" + monstkota1(i), 35)
                    If Not monstkota2(i) = "" Then gyou2(yy, 125 * i + 125 + xx + 100 - 100 + 50, "=" + monstkota2(i), 35)
                End If
            Next
            ' The inherited img is shown only after every line of this layout has been passed to
            ' gyou2.
            PictureBox1.Image = img
        Else
            ' Pattern of four calculations followed by two problems of kind 3. The calculations
            ' fill two rows, and problems 5 and 6 get their own heading and are relabelled (1) and
            ' (2) by subtracting 4.
            If moniti(1) = 1 And moniti(2) = 1 And moniti(3) = 1 And moniti(4) = 1 And moniti(5) = 3 And moniti(6) = 3 Then
                mondai(0) = "次の計算をしなさい。"
                gyou2(0, 90, mondai(0), 20)
                For i = 1 To 4
                    ' Problems 3 and 4 move up 50, to 400-50 = 350. This leaves room for the
                    ' second heading at 600, above problems 5 and 6 at 650.
                    If i > 2 Then xx = -50 Else xx = 0
                    If i Mod 2 = 0 Then
                        gyou2(650, 125 * i - 100 + xx, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                    Else
                        gyou2(0, 125 * i + 125 - 100 + xx, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                    End If
                Next
                ' Problems 5 and 6 keep the unshifted row position, 125*5+125-100 = 650 and
                ' 125*6-100 = 650.
                For i = 5 To 6
                    If i Mod 2 = 0 Then
                        gyou2(650, 125 * i - 100, "(" + StrConv((i - 4).ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                    Else
                        gyou2(0, 125 * i + 125 - 100, "(" + StrConv((i - 4).ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                    End If
                Next

                ' The heading for the kind-3 part depends on Form91.hireinum: equations, equations
                ' and proportions, or proportions only. A value other than 0, 1 or 2 leaves the
                ' calculation heading set above, and that text is then drawn at 600.
                Select Case Form91.hireinum
                    Case 0
                        mondai(0) = "次の方程式を解きなさい。"
                    Case 1
                        mondai(0) = "次の方程式の解，比例式の値を求めなさい。"
                    Case 2
                        mondai(0) = "次の比例式の値を求めなさい。"
                End Select
                gyou2(0, 600, mondai(0), 30)

                xx = 1040
                yy = 70
                mondai(0) = "次の計算をしなさい。"
                gyou2(0, 90 + xx, mondai(0), 20)
                For i = 1 To 4
                    ' This applies the same 50-unit lift as the question copy, written as 990
                    ' instead of 1040. When the loop ends, xx still holds 990 from i = 4. The
                    ' kind-3 part below and its heading at 600+990 = 1590 therefore use that
                    ' offset too.
                    If i > 2 Then xx = 990 Else xx = 1040
                    If i Mod 2 = 0 Then
                        gyou2(650, 125 * i + xx - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 35)
                        If Not monstkota0(i) = "" Then gyou2(yy + 650, 125 * i + xx - 100 + 50, "=" + monstkota0(i), 35)
                        If Not monstkota1(i) = "" Then gyou2(yy + 650, 125 * i + xx + 50 - 100 + 50, "=" + monstkota1(i), 35)
                        If Not monstkota2(i) = "" Then gyou2(yy + 650, 125 * i + xx + 100 - 100 + 50, "=" + monstkota2(i), 35)
                    Else
                        gyou2(0, 125 * i + 125 + xx - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 35)
                        If Not monstkota0(i) = "" Then gyou2(yy, 125 * i + 125 + xx - 100 + 50, "=" + monstkota0(i), 35)
                        If Not monstkota1(i) = "" Then gyou2(yy, 125 * i + 125 + xx + 50 - 100 + 50, "=" + monstkota1(i), 35)
                        If Not monstkota2(i) = "" Then gyou2(yy, 125 * i + 125 + xx + 100 - 100 + 50, "=" + monstkota2(i), 35)
                    End If
                Next

                ' Kind-3 answers use a wider indent of 350 and no "=" prefix.
                yy = 350
                For i = 5 To 6
                    If i Mod 2 = 0 Then
                        gyou2(650, 125 * i + xx - 100, "(" + StrConv((i - 4).ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 35)
                        If Not monstkota0(i) = "" Then gyou2(yy + 650, 125 * i + xx - 100 + 50, monstkota0(i), 35)
                        ' intx keeps the GyouIti result for the first working line. Each later
                        ' line is shifted horizontally by intx minus its own GyouIti result
                        ' (hosuu). If monstkota0 is empty, intx keeps its earlier value, which is
                        ' 0 before its first assignment.
                        If Not monstkota0(i) = "" Then intx = GyouIti(yy + 650, 75 * i + xx, monstkota0(i), 35)
                        If Not monstkota1(i) = "" Then
                            hosuu = GyouIti(yy + 650, 75 * i + xx, monstkota1(i), 35)
                            gyou2(yy + 650 + intx - hosuu, 125 * i + xx + 50 - 100 + 50, monstkota1(i), 35)
                        End If
                        If Not monstkota2(i) = "" Then
                            hosuu = GyouIti(yy + 650, 75 * i + xx, monstkota2(i), 35)
                            gyou2(yy + 650 + intx - hosuu, 125 * i + xx + 100 - 100 + 50, monstkota2(i), 35)
                        End If
                    Else
                        gyou2(0, 125 * i + 125 + xx - 100, "(" + StrConv((i - 4).ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 35)
                        If Not monstkota0(i) = "" Then
                            gyou2(yy, 125 * i + 125 + xx - 100 + 50, monstkota0(i), 35)
                            intx = GyouIti(yy, 75 * i + xx, monstkota0(i), 35)
                        End If
                        If Not monstkota1(i) = "" Then
                            hosuu = GyouIti(yy, 75 * i + xx, monstkota1(i), 35)
                            gyou2(yy + intx - hosuu, 125 * i + 125 + xx + 50 - 100 + 50, monstkota1(i), 35)
                        End If
                        If Not monstkota2(i) = "" Then
                            hosuu = GyouIti(yy, 75 * i + xx, monstkota2(i), 35)
                            gyou2(yy + intx - hosuu, 125 * i + 125 + xx + 100 - 100 + 50, monstkota2(i), 35)
                        End If
                    End If
                Next
                Select Case Form91.hireinum
                    Case 0
                        mondai(0) = "次の方程式を解きなさい。"
                    Case 1
                        mondai(0) = "次の方程式の解，比例式の値を求めなさい。"
                    Case 2
                        mondai(0) = "次の比例式の値を求めなさい。"
                End Select
                gyou2(0, 600 + xx, mondai(0), 30)
                PictureBox1.Image = img
            ElseIf moniti(1) = 1 And moniti(2) = 1 And moniti(3) = 1 And moniti(4) = 3 And moniti(5) = 3 And moniti(6) = 3 Then
                mondai(0) = "次の計算をしなさい。"
                gyou2(0, 90, mondai(0), 30)
                ' Rows in this column are 250 apart: i = 1, 2, 3 give 150, 400 and 650.
                For i = 1 To 3
                    gyou2(0, 250 * (i - 1) + 150, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                Next
                ' This Select splits hireinum as 0, 1 to 2, and 3, unlike the 0, 1, 2 split of the
                ' previous layout. An unmatched value leaves the calculation heading, drawn here
                ' at x 650.
                Select Case Form91.hireinum
                    Case 0
                        mondai(0) = "次の方程式を解きなさい。"
                    Case 1, 2
                        mondai(0) = "次の方程式の解，比例式の値を求めなさい。"
                    Case 3
                        mondai(0) = "次の比例式の値を求めなさい。"
                End Select
                gyou2(650, 90, mondai(0), 30)
                For i = 4 To 6
                    gyou2(650, 250 * (i - 4) + 150, "(" + StrConv((i - 3).ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                Next

                xx = 1040
                yy = 70
                mondai(0) = "次の計算をしなさい。"
                gyou2(0, 90 + xx, mondai(0), 30)
                For i = 1 To 3
                    gyou2(0, 250 * (i - 1) + 150 + xx, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                    ' Working lines sit at 50, 100 and 150 below each question, with the "="
                    ' prefix and indent 70.
                    If Not monstkota0(i) = "" Then gyou2(yy, 250 * (i - 1) + xx + 150 + 50, "=" + monstkota0(i), 35)
                    If Not monstkota1(i) = "" Then gyou2(yy, 250 * (i - 1) + xx + 150 + 100, "=" + monstkota1(i), 35)
                    If Not monstkota2(i) = "" Then gyou2(yy, 250 * (i - 1) + xx + 150 + 150, "=" + monstkota2(i), 35)
                Next

                ' Kind-3 answers in the right column start at 650+350 = 1000. They are aligned
                ' with the same intx/hosuu shift as in the previous layout.
                yy = 350
                Select Case Form91.hireinum
                    Case 0
                        mondai(0) = "次の方程式を解きなさい。"
                    Case 1, 2
                        mondai(0) = "次の方程式の解，比例式の値を求めなさい。"
                    Case 3
                        mondai(0) = "次の比例式の値を求めなさい。"
                End Select
                gyou2(650, 90 + xx, mondai(0), 30)
                For i = 4 To 6
                    gyou2(650, 250 * (i - 4) + 150 + xx, "(" + StrConv((i - 3).ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                    If Not monstkota0(i) = "" Then
                        gyou2(yy + 650, 250 * (i - 4) + xx + 150 + 50, monstkota0(i), 35)
                        intx = GyouIti(650 + yy, 250 * (i - 4) + 150 + xx, monstkota0(i), 35)
                    End If
                    If Not monstkota1(i) = "" Then
                        hosuu = GyouIti(650 + yy, 250 * (i - 4) + 150 + xx, monstkota1(i), 35)
                        gyou2(yy + 650 + intx - hosuu, 250 * (i - 4) + xx + 150 + 100, monstkota1(i), 35)
                    End If
                    If Not monstkota2(i) = "" Then
                        hosuu = GyouIti(650 + yy, 250 * (i - 4) + 150 + xx, monstkota2(i), 35)
                        gyou2(yy + 650 + intx - hosuu, 250 * (i - 4) + xx + 150 + 150, monstkota2(i), 35)
                    End If
                Next
                PictureBox1.Image = img
            ElseIf Form91.Eqnum = 6 Then

                ' hireinum 0 gives the equation heading, 1 to 5 the equation-and-proportion
                ' heading, and 6 the proportion heading. The top copy draws the heading at size
                ' 40, while the answer copy uses 20.
                Select Case Form91.hireinum
                    Case 0
                        mondai(0) = "次の方程式を解きなさい。"
                    Case 1 To 5
                        mondai(0) = "次の方程式の解，比例式の値を求めなさい。"
                    Case 6
                        mondai(0) = "次の比例式の値を求めなさい。"
                End Select
                gyou2(0, 90, mondai(0), 40)
                For i = 1 To 6
                    If i Mod 2 = 0 Then
                        gyou2(650, 125 * i - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                    Else
                        gyou2(0, 125 * i + 125 - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                    End If
                Next
                xx = 1040
                yy = 350
                gyou2(0, 90 + xx, mondai(0), 20)
                For i = 1 To 6
                    If i Mod 2 = 0 Then
                        gyou2(650, 125 * i + xx - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 35)
                        If Not monstkota0(i) = "" Then
                            gyou2(yy + 650, 125 * i + xx - 100 + 50, monstkota0(i), 35)
                            intx = GyouIti(yy + 650, 75 * i + xx, monstkota0(i), 35)
                        End If
                        If Not monstkota1(i) = "" Then
                            hosuu = GyouIti(yy + 650, 75 * i + xx, monstkota1(i), 35)
                            gyou2(yy + 650 + intx - hosuu, 125 * i + xx + 50 - 100 + 50, monstkota1(i), 35)
                        End If
                        If Not monstkota2(i) = "" Then
                            hosuu = GyouIti(yy + 650, 75 * i + xx, monstkota2(i), 35)
                            gyou2(yy + 650 + intx - hosuu, 125 * i + xx + 100 - 100 + 50, monstkota2(i), 35)
                        End If
                    Else
                        gyou2(0, 125 * i + 125 + xx - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 35)
                        If Not monstkota0(i) = "" Then
                            gyou2(yy, 125 * i + 125 + xx - 100 + 50, monstkota0(i), 35)
                            intx = GyouIti(yy, 75 * i + xx, monstkota0(i), 35)
                        End If
                        If Not monstkota1(i) = "" Then
                            hosuu = GyouIti(yy, 75 * i + xx, monstkota1(i), 35)
                            gyou2(yy + intx - hosuu, 125 * i + 125 + xx + 50 - 100 + 50, monstkota1(i), 35)
                        End If
                        If Not monstkota2(i) = "" Then
                            hosuu = GyouIti(yy, 75 * i + xx, monstkota2(i), 35)
                            gyou2(yy + intx - hosuu, 125 * i + 125 + xx + 100 - 100 + 50, monstkota2(i), 35)
                        End If
                    End If
                Next
                PictureBox1.Image = img
            Else
                ' Any other mix composes its heading from Eqnum and hireinum, and each problem's
                ' answer style is chosen below from its own moniti value. An Eqnum outside 0 to 6
                ' keeps the calculation heading set at the start of the method.
                Select Case Form91.Eqnum
                    Case 0
                        mondai(0) = "次の計算をしなさい。"
                    Case 1 To 5
                        Select Case Form91.hireinum
                            Case 0
                                mondai(0) = "方程式は解を求め，他は計算しなさい。"
                            Case 1 To 5
                                ' When Eqnum equals hireinum, the heading asks for values of
                                ' proportions and calculation of the rest. Otherwise it asks for
                                ' equation solutions, proportion values and calculation of the
                                ' rest.
                                If Form91.Eqnum = Form91.hireinum Then
                                    mondai(0) = "比例式は値を求め，他は計算しなさい。"
                                Else
                                    mondai(0) = "方程式は解，比例式は値を求め，他は計算しなさい。"
                                End If
                        End Select
                    Case 6
                        Select Case Form91.hireinum
                            Case 0
                                mondai(0) = "次の方程式を解きなさい。"
                            Case 1 To 5
                                mondai(0) = "次の方程式の解，比例式の値を求めなさい。"
                            Case 6
                                mondai(0) = "次の比例式の値を求めなさい。"
                        End Select
                End Select
                ' The question copy uses the two-column grid again, with the heading at size 40.
                gyou2(0, 90, mondai(0), 40)
                For i = 1 To 6
                    If i Mod 2 = 0 Then
                        gyou2(650, 125 * i - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                    Else
                        gyou2(0, 125 * i + 125 - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 30)
                    End If
                Next

                ' The same grid is drawn 1040 lower. yy is reset for each problem because
                ' calculation and kind-3 problems need different indents.
                xx = 1040
                yy = 350
                gyou2(0, 90 + xx, mondai(0), 40)
                For i = 1 To 6
                    If i Mod 2 = 0 Then
                        gyou2(650, 125 * i + xx - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 35)
                        ' moniti 1 selects the calculation style, with indent 75 and "=" prefixes.
                        ' Any other value selects the aligned style with indent 350.
                        If moniti(i) = 1 Then
                            yy = 75
                            gyou2(650, 125 * i + xx - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 35)
                            If Not monstkota0(i) = "" Then gyou2(yy + 650, 125 * i + xx - 100 + 50, "=" + monstkota0(i), 35)
                            If Not monstkota1(i) = "" Then gyou2(yy + 650, 125 * i + xx + 50 - 100 + 50, "=" + monstkota1(i), 35)
                            If Not monstkota2(i) = "" Then gyou2(yy + 650, 125 * i + xx + 100 - 100 + 50, "=" + monstkota2(i), 35)
                        Else
                            ' For example, even problem i = 4 in the aligned style puts its first
                            ' working line at x 650+350 = 1000 and y 125*4+1040-100+50 = 1490. The
                            ' next two lines go to 1540 and 1590, each shifted by intx minus
                            ' hosuu.
                            yy = 350
                            If Not monstkota0(i) = "" Then
                                gyou2(yy + 650, 125 * i + xx - 100 + 50, monstkota0(i), 35)
                                intx = GyouIti(yy + 650, 75 * i + xx, monstkota0(i), 35)
                            End If
                            If Not monstkota1(i) = "" Then
                                hosuu = GyouIti(yy + 650, 75 * i + xx, monstkota1(i), 35)
                                gyou2(yy + 650 + intx - hosuu, 125 * i + xx + 50 - 100 + 50, monstkota1(i), 35)
                            End If
                            If Not monstkota2(i) = "" Then
                                hosuu = GyouIti(yy + 650, 75 * i + xx, monstkota2(i), 35)
                                gyou2(yy + 650 + intx - hosuu, 125 * i + xx + 100 - 100 + 50, monstkota2(i), 35)
                            End If
                        End If
                    Else
                        gyou2(0, 125 * i + 125 + xx - 100, "(" + StrConv(i.ToString, VbStrConv.Wide, 0) + ")  " + mondai(i), 35)
                        ' Odd problems make the same choice, with the indent measured from x 0
                        ' instead of 650.
                        If moniti(i) = 1 Then
                            yy = 75
                            If Not monstkota0(i) = "" Then gyou2(yy, 125 * i + 125 + xx - 100 + 50, "=" + monstkota0(i), 35)
                            If Not monstkota1(i) = "" Then gyou2(yy, 125 * i + 125 + xx + 50 - 100 + 50, "=" + monstkota1(i), 35)
                            If Not monstkota2(i) = "" Then gyou2(yy, 125 * i + 125 + xx + 100 - 100 + 50, "=" + monstkota2(i), 35)
                        Else
                            yy = 350
                            If Not monstkota0(i) = "" Then
                                gyou2(yy, 125 * i + 125 + xx - 100 + 50, monstkota0(i), 35)
                                intx = GyouIti(yy, 75 * i + xx, monstkota0(i), 35)
                            End If
                            If Not monstkota1(i) = "" Then
                                hosuu = GyouIti(yy, 75 * i + xx, monstkota1(i), 35)
                                gyou2(yy + intx - hosuu, 125 * i + 125 + xx + 50 - 100 + 50, monstkota1(i), 35)
                            End If
                            If Not monstkota2(i) = "" Then
                                hosuu = GyouIti(yy, 75 * i + xx, monstkota2(i), 35)
                                gyou2(yy + intx - hosuu, 125 * i + 125 + xx + 100 - 100 + 50, monstkota2(i), 35)
                            End If
                        End If
                    End If
                Next
                ' As in every branch, the finished img is shown in PictureBox1.
                PictureBox1.Image = img
            End If
        End If
    End Sub

End Class
